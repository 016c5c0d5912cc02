<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectAddressLabelOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectAddressLabelOptions))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AccountNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Address1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Address2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CountryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InCareOfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LotNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParcelNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnitNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZipCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlClientContacts = New System.Windows.Forms.Panel()
        Me.cboClientContactTypes = New ControlsLib.BMComboBox()
        Me.rSelectedClientContacts = New ControlsLib.BMRadioButton()
        Me.rAllClientContacts = New ControlsLib.BMRadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblACH = New System.Windows.Forms.Label()
        Me.pbHelpEmailSettings = New System.Windows.Forms.PictureBox()
        Me.pnlOccupants = New System.Windows.Forms.Panel()
        Me.rOccupantMailingAddress = New ControlsLib.BMRadioButton()
        Me.rOccupantUnitAddress = New ControlsLib.BMRadioButton()
        Me.chkThirdParty = New ControlsLib.TGCheckBox()
        Me.chkOmitEmail = New ControlsLib.TGCheckBox()
        Me.cmbACHOptions = New ControlsLib.BMComboBox()
        Me.chkChooseItems = New ControlsLib.TGCheckBox()
        Me.cboSort = New ControlsLib.BMComboBox()
        Me.nudFontSize = New ControlsLib.DJNumericUpDown()
        Me.cboCases = New ControlsLib.BMComboBox()
        Me.chkClientContacts = New ControlsLib.TGCheckBox()
        Me.cboCountryOptions = New ControlsLib.BMComboBox()
        Me.txtFormat = New ControlsLib.BMMultiLineTextBox()
        Me.chkShowResident = New ControlsLib.TGCheckBox()
        Me.rOwnerUnitAddress = New ControlsLib.BMRadioButton()
        Me.rOwnerMailingAddress = New ControlsLib.BMRadioButton()
        Me.chkOccupants = New ControlsLib.TGCheckBox()
        Me.chkOwners = New ControlsLib.TGCheckBox()
        Me.btnNext = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.pbHelpChooseLabels = New System.Windows.Forms.PictureBox()
        Me.chkIncludeExpiredContacts = New ControlsLib.TGCheckBox()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.pnlClientContacts.SuspendLayout()
        CType(Me.cboClientContactTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboClientContactTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpEmailSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOccupants.SuspendLayout()
        CType(Me.chkThirdParty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThirdParty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOmitEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOmitEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbACHOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbACHOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChooseItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChooseItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFontSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCases, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCases.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientContacts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCountryOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCountryOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowResident, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowResident.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOccupants, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOccupants.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpChooseLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeExpiredContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeExpiredContacts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(14, 345)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 19)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Format:"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AccountNumberToolStripMenuItem, Me.Address1ToolStripMenuItem, Me.Address2ToolStripMenuItem, Me.CityToolStripMenuItem, Me.ClientCodeToolStripMenuItem, Me.CountryToolStripMenuItem, Me.DisplayNameToolStripMenuItem, Me.InCareOfToolStripMenuItem, Me.LotNumberToolStripMenuItem, Me.ParcelNumberToolStripMenuItem, Me.StateToolStripMenuItem, Me.UnitNumberToolStripMenuItem, Me.ZipCodeToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(225, 420)
        '
        'AccountNumberToolStripMenuItem
        '
        Me.AccountNumberToolStripMenuItem.Name = "AccountNumberToolStripMenuItem"
        Me.AccountNumberToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.AccountNumberToolStripMenuItem.Text = "[AccountNumber]"
        '
        'Address1ToolStripMenuItem
        '
        Me.Address1ToolStripMenuItem.Name = "Address1ToolStripMenuItem"
        Me.Address1ToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.Address1ToolStripMenuItem.Text = "[Address1]"
        '
        'Address2ToolStripMenuItem
        '
        Me.Address2ToolStripMenuItem.Name = "Address2ToolStripMenuItem"
        Me.Address2ToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.Address2ToolStripMenuItem.Text = "[Address2]"
        '
        'CityToolStripMenuItem
        '
        Me.CityToolStripMenuItem.Name = "CityToolStripMenuItem"
        Me.CityToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.CityToolStripMenuItem.Text = "[City]"
        '
        'ClientCodeToolStripMenuItem
        '
        Me.ClientCodeToolStripMenuItem.Name = "ClientCodeToolStripMenuItem"
        Me.ClientCodeToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.ClientCodeToolStripMenuItem.Text = "[ClientCode]"
        '
        'CountryToolStripMenuItem
        '
        Me.CountryToolStripMenuItem.Name = "CountryToolStripMenuItem"
        Me.CountryToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.CountryToolStripMenuItem.Text = "[Country]"
        '
        'DisplayNameToolStripMenuItem
        '
        Me.DisplayNameToolStripMenuItem.Name = "DisplayNameToolStripMenuItem"
        Me.DisplayNameToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.DisplayNameToolStripMenuItem.Text = "[DisplayName]"
        '
        'InCareOfToolStripMenuItem
        '
        Me.InCareOfToolStripMenuItem.Name = "InCareOfToolStripMenuItem"
        Me.InCareOfToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.InCareOfToolStripMenuItem.Text = "[InCareOf]"
        '
        'LotNumberToolStripMenuItem
        '
        Me.LotNumberToolStripMenuItem.Name = "LotNumberToolStripMenuItem"
        Me.LotNumberToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.LotNumberToolStripMenuItem.Text = "[LotNumber]"
        '
        'ParcelNumberToolStripMenuItem
        '
        Me.ParcelNumberToolStripMenuItem.Name = "ParcelNumberToolStripMenuItem"
        Me.ParcelNumberToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.ParcelNumberToolStripMenuItem.Text = "[ParcelNumber]"
        '
        'StateToolStripMenuItem
        '
        Me.StateToolStripMenuItem.Name = "StateToolStripMenuItem"
        Me.StateToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.StateToolStripMenuItem.Text = "[State]"
        '
        'UnitNumberToolStripMenuItem
        '
        Me.UnitNumberToolStripMenuItem.Name = "UnitNumberToolStripMenuItem"
        Me.UnitNumberToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.UnitNumberToolStripMenuItem.Text = "[UnitNumber]"
        '
        'ZipCodeToolStripMenuItem
        '
        Me.ZipCodeToolStripMenuItem.Name = "ZipCodeToolStripMenuItem"
        Me.ZipCodeToolStripMenuItem.Size = New System.Drawing.Size(224, 32)
        Me.ZipCodeToolStripMenuItem.Text = "[ZipCode]"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(414, 345)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 19)
        Me.Label2.TabIndex = 127
        Me.Label2.Text = "Country Option:"
        '
        'pnlClientContacts
        '
        Me.pnlClientContacts.BackColor = System.Drawing.Color.Transparent
        Me.pnlClientContacts.Controls.Add(Me.cboClientContactTypes)
        Me.pnlClientContacts.Controls.Add(Me.rSelectedClientContacts)
        Me.pnlClientContacts.Controls.Add(Me.rAllClientContacts)
        Me.pnlClientContacts.Enabled = False
        Me.pnlClientContacts.Location = New System.Drawing.Point(44, 278)
        Me.pnlClientContacts.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlClientContacts.Name = "pnlClientContacts"
        Me.pnlClientContacts.Size = New System.Drawing.Size(458, 63)
        Me.pnlClientContacts.TabIndex = 9
        '
        'cboClientContactTypes
        '
        Me.cboClientContactTypes.AutoCompleteCustomSource = resources.GetObject("cboClientContactTypes.AutoCompleteCustomSource")
        Me.cboClientContactTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboClientContactTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboClientContactTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboClientContactTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboClientContactTypes.DropDownWidth = 0
        Me.cboClientContactTypes.DroppedDown = False
        Me.cboClientContactTypes.Enabled = False
        Me.cboClientContactTypes.FormattingEnabled = False
        Me.cboClientContactTypes.Location = New System.Drawing.Point(160, 28)
        Me.cboClientContactTypes.Margin = New System.Windows.Forms.Padding(4)
        Me.cboClientContactTypes.MaxDropDownItems = 7
        Me.cboClientContactTypes.Name = "cboClientContactTypes"
        Me.cboClientContactTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboClientContactTypes.Size = New System.Drawing.Size(291, 28)
        Me.cboClientContactTypes.Sorted = False
        Me.cboClientContactTypes.TabIndex = 9
        '
        'rSelectedClientContacts
        '
        Me.rSelectedClientContacts.AutoSize = True
        Me.rSelectedClientContacts.Location = New System.Drawing.Point(6, 29)
        Me.rSelectedClientContacts.Margin = New System.Windows.Forms.Padding(4)
        Me.rSelectedClientContacts.Name = "rSelectedClientContacts"
        Me.rSelectedClientContacts.Size = New System.Drawing.Size(138, 23)
        Me.rSelectedClientContacts.TabIndex = 8
        Me.rSelectedClientContacts.Text = "Selected Type:"
        Me.rSelectedClientContacts.UseVisualStyleBackColor = False
        '
        'rAllClientContacts
        '
        Me.rAllClientContacts.AutoSize = True
        Me.rAllClientContacts.Checked = True
        Me.rAllClientContacts.Location = New System.Drawing.Point(6, 1)
        Me.rAllClientContacts.Margin = New System.Windows.Forms.Padding(4)
        Me.rAllClientContacts.Name = "rAllClientContacts"
        Me.rAllClientContacts.Size = New System.Drawing.Size(53, 23)
        Me.rAllClientContacts.TabIndex = 7
        Me.rAllClientContacts.TabStop = True
        Me.rAllClientContacts.Text = "All"
        Me.rAllClientContacts.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(414, 417)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 19)
        Me.Label3.TabIndex = 133
        Me.Label3.Text = "Text Case:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(414, 497)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 19)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Font Size:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(18, 680)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 19)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Sort By:"
        '
        'lblACH
        '
        Me.lblACH.AutoSize = True
        Me.lblACH.BackColor = System.Drawing.Color.Transparent
        Me.lblACH.Location = New System.Drawing.Point(213, 44)
        Me.lblACH.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblACH.Name = "lblACH"
        Me.lblACH.Size = New System.Drawing.Size(101, 19)
        Me.lblACH.TabIndex = 140
        Me.lblACH.Text = "ACH Options"
        '
        'pbHelpEmailSettings
        '
        Me.pbHelpEmailSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbHelpEmailSettings.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpEmailSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpEmailSettings.Image = CType(resources.GetObject("pbHelpEmailSettings.Image"), System.Drawing.Image)
        Me.pbHelpEmailSettings.Location = New System.Drawing.Point(228, 742)
        Me.pbHelpEmailSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.pbHelpEmailSettings.Name = "pbHelpEmailSettings"
        Me.pbHelpEmailSettings.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpEmailSettings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpEmailSettings.TabIndex = 142
        Me.pbHelpEmailSettings.TabStop = False
        Me.pbHelpEmailSettings.Tag = "77"
        '
        'pnlOccupants
        '
        Me.pnlOccupants.Controls.Add(Me.rOccupantMailingAddress)
        Me.pnlOccupants.Controls.Add(Me.rOccupantUnitAddress)
        Me.pnlOccupants.Location = New System.Drawing.Point(18, 140)
        Me.pnlOccupants.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlOccupants.Name = "pnlOccupants"
        Me.pnlOccupants.Size = New System.Drawing.Size(190, 61)
        Me.pnlOccupants.TabIndex = 4
        '
        'rOccupantMailingAddress
        '
        Me.rOccupantMailingAddress.AutoSize = True
        Me.rOccupantMailingAddress.Checked = True
        Me.rOccupantMailingAddress.Location = New System.Drawing.Point(26, 0)
        Me.rOccupantMailingAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.rOccupantMailingAddress.Name = "rOccupantMailingAddress"
        Me.rOccupantMailingAddress.Size = New System.Drawing.Size(146, 23)
        Me.rOccupantMailingAddress.TabIndex = 0
        Me.rOccupantMailingAddress.TabStop = True
        Me.rOccupantMailingAddress.Text = "Mailing Address"
        Me.rOccupantMailingAddress.UseVisualStyleBackColor = False
        '
        'rOccupantUnitAddress
        '
        Me.rOccupantUnitAddress.AutoSize = True
        Me.rOccupantUnitAddress.Location = New System.Drawing.Point(26, 28)
        Me.rOccupantUnitAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.rOccupantUnitAddress.Name = "rOccupantUnitAddress"
        Me.rOccupantUnitAddress.Size = New System.Drawing.Size(125, 23)
        Me.rOccupantUnitAddress.TabIndex = 1
        Me.rOccupantUnitAddress.Text = "Unit Address"
        Me.rOccupantUnitAddress.UseVisualStyleBackColor = False
        '
        'chkThirdParty
        '
        Me.chkThirdParty.AutoCheck = False
        Me.chkThirdParty.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkThirdParty.Location = New System.Drawing.Point(18, 213)
        Me.chkThirdParty.Margin = New System.Windows.Forms.Padding(4)
        Me.chkThirdParty.Name = "chkThirdParty"
        Me.chkThirdParty.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkThirdParty.Properties.Appearance.Options.UseBackColor = True
        Me.chkThirdParty.Properties.Appearance.Options.UseTextOptions = True
        Me.chkThirdParty.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkThirdParty.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkThirdParty.Properties.AutoHeight = False
        Me.chkThirdParty.Properties.Caption = "Third Party"
        Me.chkThirdParty.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkThirdParty.Size = New System.Drawing.Size(146, 28)
        Me.chkThirdParty.TabIndex = 6
        Me.chkThirdParty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkThirdParty.UseVisualStyleBackColor = False
        '
        'chkOmitEmail
        '
        Me.chkOmitEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkOmitEmail.AutoCheck = False
        Me.chkOmitEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOmitEmail.EditValue = True
        Me.chkOmitEmail.Location = New System.Drawing.Point(18, 745)
        Me.chkOmitEmail.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOmitEmail.Name = "chkOmitEmail"
        Me.chkOmitEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOmitEmail.Properties.Appearance.Options.UseBackColor = True
        Me.chkOmitEmail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOmitEmail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOmitEmail.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOmitEmail.Properties.AutoHeight = False
        Me.chkOmitEmail.Properties.Caption = "Omit Contacts with Email"
        Me.chkOmitEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOmitEmail.Size = New System.Drawing.Size(213, 28)
        Me.chkOmitEmail.TabIndex = 18
        Me.chkOmitEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOmitEmail.UseVisualStyleBackColor = False
        '
        'cmbACHOptions
        '
        Me.cmbACHOptions.AutoCompleteCustomSource = resources.GetObject("cmbACHOptions.AutoCompleteCustomSource")
        Me.cmbACHOptions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbACHOptions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbACHOptions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbACHOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbACHOptions.DropDownWidth = 0
        Me.cmbACHOptions.DroppedDown = False
        Me.cmbACHOptions.FormattingEnabled = False
        Me.cmbACHOptions.Location = New System.Drawing.Point(218, 67)
        Me.cmbACHOptions.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbACHOptions.MaxDropDownItems = 7
        Me.cmbACHOptions.Name = "cmbACHOptions"
        Me.cmbACHOptions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbACHOptions.Size = New System.Drawing.Size(278, 28)
        Me.cmbACHOptions.Sorted = False
        Me.cmbACHOptions.TabIndex = 139
        '
        'chkChooseItems
        '
        Me.chkChooseItems.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkChooseItems.AutoCheck = False
        Me.chkChooseItems.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkChooseItems.Location = New System.Drawing.Point(469, 18)
        Me.chkChooseItems.Margin = New System.Windows.Forms.Padding(4)
        Me.chkChooseItems.Name = "chkChooseItems"
        Me.chkChooseItems.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkChooseItems.Properties.Appearance.Options.UseBackColor = True
        Me.chkChooseItems.Properties.Appearance.Options.UseTextOptions = True
        Me.chkChooseItems.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkChooseItems.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkChooseItems.Properties.AutoHeight = False
        Me.chkChooseItems.Properties.Caption = "Choose Labels"
        Me.chkChooseItems.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkChooseItems.Size = New System.Drawing.Size(141, 28)
        Me.chkChooseItems.TabIndex = 21
        Me.chkChooseItems.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkChooseItems.UseVisualStyleBackColor = False
        '
        'cboSort
        '
        Me.cboSort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboSort.AutoCompleteCustomSource = resources.GetObject("cboSort.AutoCompleteCustomSource")
        Me.cboSort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSort.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSort.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSort.DropDownWidth = 0
        Me.cboSort.DroppedDown = False
        Me.cboSort.FormattingEnabled = False
        Me.cboSort.Items.Add("[none]")
        Me.cboSort.Items.Add("Account Number")
        Me.cboSort.Items.Add("Address")
        Me.cboSort.Items.Add("Display Name")
        Me.cboSort.Items.Add("Last Name")
        Me.cboSort.Items.Add("Lot Number")
        Me.cboSort.Items.Add("Unit Number")
        Me.cboSort.Location = New System.Drawing.Point(18, 703)
        Me.cboSort.Margin = New System.Windows.Forms.Padding(4)
        Me.cboSort.MaxDropDownItems = 7
        Me.cboSort.Name = "cboSort"
        Me.cboSort.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSort.Size = New System.Drawing.Size(207, 28)
        Me.cboSort.Sorted = False
        Me.cboSort.TabIndex = 17
        '
        'nudFontSize
        '
        Me.nudFontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudFontSize.DecimalPlaces = 0
        Me.nudFontSize.EditValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudFontSize.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFontSize.Location = New System.Drawing.Point(504, 494)
        Me.nudFontSize.Margin = New System.Windows.Forms.Padding(4)
        Me.nudFontSize.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFontSize.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudFontSize.Name = "nudFontSize"
        Me.nudFontSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudFontSize.Properties.DisplayFormat.FormatString = "N0"
        Me.nudFontSize.Properties.EditFormat.FormatString = "N0"
        Me.nudFontSize.Properties.IsFloatValue = False
        Me.nudFontSize.Properties.Mask.EditMask = "N0"
        Me.nudFontSize.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFontSize.Properties.MinValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudFontSize.Size = New System.Drawing.Size(64, 28)
        Me.nudFontSize.TabIndex = 15
        Me.nudFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudFontSize.ThousandsSeparator = ","
        '
        'cboCases
        '
        Me.cboCases.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCases.AutoCompleteCustomSource = resources.GetObject("cboCases.AutoCompleteCustomSource")
        Me.cboCases.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCases.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCases.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCases.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCases.DropDownWidth = 0
        Me.cboCases.DroppedDown = False
        Me.cboCases.FormattingEnabled = False
        Me.cboCases.Items.Add("Proper")
        Me.cboCases.Items.Add("Upper")
        Me.cboCases.Items.Add("Lower")
        Me.cboCases.Items.Add("No Formatting")
        Me.cboCases.Location = New System.Drawing.Point(418, 440)
        Me.cboCases.Margin = New System.Windows.Forms.Padding(4)
        Me.cboCases.MaxDropDownItems = 7
        Me.cboCases.Name = "cboCases"
        Me.cboCases.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCases.Size = New System.Drawing.Size(204, 28)
        Me.cboCases.Sorted = False
        Me.cboCases.TabIndex = 13
        '
        'chkClientContacts
        '
        Me.chkClientContacts.AutoCheck = False
        Me.chkClientContacts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientContacts.Location = New System.Drawing.Point(18, 250)
        Me.chkClientContacts.Margin = New System.Windows.Forms.Padding(4)
        Me.chkClientContacts.Name = "chkClientContacts"
        Me.chkClientContacts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkClientContacts.Properties.Appearance.Options.UseBackColor = True
        Me.chkClientContacts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClientContacts.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientContacts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkClientContacts.Properties.AutoHeight = False
        Me.chkClientContacts.Properties.Caption = "Client Contacts"
        Me.chkClientContacts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientContacts.Size = New System.Drawing.Size(146, 28)
        Me.chkClientContacts.TabIndex = 7
        Me.chkClientContacts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientContacts.UseVisualStyleBackColor = False
        '
        'cboCountryOptions
        '
        Me.cboCountryOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCountryOptions.AutoCompleteCustomSource = resources.GetObject("cboCountryOptions.AutoCompleteCustomSource")
        Me.cboCountryOptions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCountryOptions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCountryOptions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCountryOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCountryOptions.DropDownWidth = 0
        Me.cboCountryOptions.DroppedDown = False
        Me.cboCountryOptions.FormattingEnabled = False
        Me.cboCountryOptions.Items.Add("Don't show")
        Me.cboCountryOptions.Items.Add("Show if not 'USA'")
        Me.cboCountryOptions.Items.Add("Show always")
        Me.cboCountryOptions.Location = New System.Drawing.Point(418, 368)
        Me.cboCountryOptions.Margin = New System.Windows.Forms.Padding(4)
        Me.cboCountryOptions.MaxDropDownItems = 7
        Me.cboCountryOptions.Name = "cboCountryOptions"
        Me.cboCountryOptions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCountryOptions.Size = New System.Drawing.Size(204, 28)
        Me.cboCountryOptions.Sorted = False
        Me.cboCountryOptions.TabIndex = 12
        '
        'txtFormat
        '
        Me.txtFormat.AcceptsReturn = True
        Me.txtFormat.AcceptsTab = False
        Me.txtFormat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFormat.EditValue = "[DisplayName]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[Address1], [UnitNumber]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[Address2]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[City], [State]  [ZipCo" &
    "de]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[Country]"
        Me.txtFormat.Location = New System.Drawing.Point(18, 368)
        Me.txtFormat.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFormat.MultiLine = True
        Me.txtFormat.Name = "txtFormat"
        Me.txtFormat.Properties.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtFormat.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtFormat.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtFormat.Size = New System.Drawing.Size(369, 307)
        Me.txtFormat.TabIndex = 11
        Me.txtFormat.WordWrap = False
        '
        'chkShowResident
        '
        Me.chkShowResident.AutoCheck = False
        Me.chkShowResident.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkShowResident.Enabled = False
        Me.chkShowResident.Location = New System.Drawing.Point(218, 140)
        Me.chkShowResident.Margin = New System.Windows.Forms.Padding(4)
        Me.chkShowResident.Name = "chkShowResident"
        Me.chkShowResident.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowResident.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowResident.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowResident.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowResident.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowResident.Properties.AutoHeight = False
        Me.chkShowResident.Properties.Caption = """Resident"" if owner mailing address is different than unit address and no occupant i" &
    "s entered"
        Me.chkShowResident.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowResident.Size = New System.Drawing.Size(405, 61)
        Me.chkShowResident.TabIndex = 5
        Me.chkShowResident.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkShowResident.UseVisualStyleBackColor = False
        '
        'rOwnerUnitAddress
        '
        Me.rOwnerUnitAddress.AutoSize = True
        Me.rOwnerUnitAddress.Location = New System.Drawing.Point(44, 73)
        Me.rOwnerUnitAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.rOwnerUnitAddress.Name = "rOwnerUnitAddress"
        Me.rOwnerUnitAddress.Size = New System.Drawing.Size(125, 23)
        Me.rOwnerUnitAddress.TabIndex = 2
        Me.rOwnerUnitAddress.Text = "Unit Address"
        Me.rOwnerUnitAddress.UseVisualStyleBackColor = False
        '
        'rOwnerMailingAddress
        '
        Me.rOwnerMailingAddress.AutoSize = True
        Me.rOwnerMailingAddress.Checked = True
        Me.rOwnerMailingAddress.Location = New System.Drawing.Point(44, 45)
        Me.rOwnerMailingAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.rOwnerMailingAddress.Name = "rOwnerMailingAddress"
        Me.rOwnerMailingAddress.Size = New System.Drawing.Size(146, 23)
        Me.rOwnerMailingAddress.TabIndex = 1
        Me.rOwnerMailingAddress.TabStop = True
        Me.rOwnerMailingAddress.Text = "Mailing Address"
        Me.rOwnerMailingAddress.UseVisualStyleBackColor = False
        '
        'chkOccupants
        '
        Me.chkOccupants.AutoCheck = False
        Me.chkOccupants.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOccupants.Location = New System.Drawing.Point(18, 113)
        Me.chkOccupants.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOccupants.Name = "chkOccupants"
        Me.chkOccupants.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOccupants.Properties.Appearance.Options.UseBackColor = True
        Me.chkOccupants.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOccupants.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOccupants.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOccupants.Properties.AutoHeight = False
        Me.chkOccupants.Properties.Caption = "Occupants"
        Me.chkOccupants.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOccupants.Size = New System.Drawing.Size(117, 28)
        Me.chkOccupants.TabIndex = 3
        Me.chkOccupants.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOccupants.UseVisualStyleBackColor = False
        '
        'chkOwners
        '
        Me.chkOwners.AutoCheck = False
        Me.chkOwners.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOwners.EditValue = True
        Me.chkOwners.Location = New System.Drawing.Point(18, 18)
        Me.chkOwners.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOwners.Name = "chkOwners"
        Me.chkOwners.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOwners.Properties.Appearance.Options.UseBackColor = True
        Me.chkOwners.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOwners.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOwners.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOwners.Properties.AutoHeight = False
        Me.chkOwners.Properties.Caption = "Owners"
        Me.chkOwners.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOwners.Size = New System.Drawing.Size(93, 28)
        Me.chkOwners.TabIndex = 0
        Me.chkOwners.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOwners.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.ImageKey = ""
        Me.btnNext.ImageOptions.ImageIndex = 3
        Me.btnNext.ImageOptions.ImageList = Me.ImageList1
        Me.btnNext.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNext.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnNext.Location = New System.Drawing.Point(393, 734)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(111, 39)
        Me.btnNext.TabIndex = 20
        Me.btnNext.Text = " Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(512, 734)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(111, 39)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pbHelpChooseLabels
        '
        Me.pbHelpChooseLabels.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelpChooseLabels.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpChooseLabels.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpChooseLabels.Image = CType(resources.GetObject("pbHelpChooseLabels.Image"), System.Drawing.Image)
        Me.pbHelpChooseLabels.Location = New System.Drawing.Point(608, 15)
        Me.pbHelpChooseLabels.Margin = New System.Windows.Forms.Padding(4)
        Me.pbHelpChooseLabels.Name = "pbHelpChooseLabels"
        Me.pbHelpChooseLabels.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpChooseLabels.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpChooseLabels.TabIndex = 143
        Me.pbHelpChooseLabels.TabStop = False
        Me.pbHelpChooseLabels.Tag = "77"
        '
        'chkIncludeExpiredContacts
        '
        Me.chkIncludeExpiredContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeExpiredContacts.AutoCheck = False
        Me.chkIncludeExpiredContacts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeExpiredContacts.Location = New System.Drawing.Point(371, 250)
        Me.chkIncludeExpiredContacts.Margin = New System.Windows.Forms.Padding(4)
        Me.chkIncludeExpiredContacts.Name = "chkIncludeExpiredContacts"
        Me.chkIncludeExpiredContacts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeExpiredContacts.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeExpiredContacts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeExpiredContacts.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeExpiredContacts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncludeExpiredContacts.Properties.AutoHeight = False
        Me.chkIncludeExpiredContacts.Properties.Caption = "Include Expired Client Contacts"
        Me.chkIncludeExpiredContacts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeExpiredContacts.Size = New System.Drawing.Size(260, 28)
        Me.chkIncludeExpiredContacts.TabIndex = 144
        Me.chkIncludeExpiredContacts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeExpiredContacts.UseVisualStyleBackColor = False
        '
        'frmSelectAddressLabelOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 782)
        Me.Controls.Add(Me.chkIncludeExpiredContacts)
        Me.Controls.Add(Me.pbHelpChooseLabels)
        Me.Controls.Add(Me.chkThirdParty)
        Me.Controls.Add(Me.pnlOccupants)
        Me.Controls.Add(Me.pbHelpEmailSettings)
        Me.Controls.Add(Me.chkOmitEmail)
        Me.Controls.Add(Me.lblACH)
        Me.Controls.Add(Me.cmbACHOptions)
        Me.Controls.Add(Me.chkChooseItems)
        Me.Controls.Add(Me.cboSort)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nudFontSize)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboCases)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pnlClientContacts)
        Me.Controls.Add(Me.chkClientContacts)
        Me.Controls.Add(Me.cboCountryOptions)
        Me.Controls.Add(Me.txtFormat)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkShowResident)
        Me.Controls.Add(Me.rOwnerUnitAddress)
        Me.Controls.Add(Me.rOwnerMailingAddress)
        Me.Controls.Add(Me.chkOccupants)
        Me.Controls.Add(Me.chkOwners)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(435, 478)
        Me.Name = "frmSelectAddressLabelOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Address Label Options"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.pnlClientContacts.ResumeLayout(False)
        Me.pnlClientContacts.PerformLayout()
        CType(Me.cboClientContactTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboClientContactTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpEmailSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOccupants.ResumeLayout(False)
        Me.pnlOccupants.PerformLayout()
        CType(Me.chkThirdParty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThirdParty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOmitEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOmitEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbACHOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbACHOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChooseItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChooseItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFontSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCases.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCases, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientContacts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCountryOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCountryOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowResident.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowResident, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOccupants.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOccupants, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpChooseLabels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeExpiredContacts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeExpiredContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnNext As ControlsLib.DJButton
    Private WithEvents ImageList1 As ImageList
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents chkOwners As ControlsLib.TGCheckBox
    Private WithEvents chkOccupants As ControlsLib.TGCheckBox
    Private WithEvents rOwnerMailingAddress As ControlsLib.BMRadioButton
    Private WithEvents rOwnerUnitAddress As ControlsLib.BMRadioButton
    Private WithEvents chkShowResident As ControlsLib.TGCheckBox
    Private WithEvents Label1 As Label
    Private WithEvents txtFormat As ControlsLib.BMMultiLineTextBox
    Private WithEvents Label2 As Label
    Private WithEvents cboCountryOptions As ControlsLib.BMComboBox
    Private WithEvents pnlClientContacts As Panel
    Private WithEvents cboClientContactTypes As ControlsLib.BMComboBox
    Private WithEvents rSelectedClientContacts As ControlsLib.BMRadioButton
    Private WithEvents rAllClientContacts As ControlsLib.BMRadioButton
    Private WithEvents chkClientContacts As ControlsLib.TGCheckBox
    Private WithEvents ContextMenuStrip1 As ContextMenuStrip
    Private WithEvents Address1ToolStripMenuItem As ToolStripMenuItem
    Private WithEvents Address2ToolStripMenuItem As ToolStripMenuItem
    Private WithEvents CityToolStripMenuItem As ToolStripMenuItem
    Private WithEvents CountryToolStripMenuItem As ToolStripMenuItem
    Private WithEvents DisplayNameToolStripMenuItem As ToolStripMenuItem
    Private WithEvents LotNumberToolStripMenuItem As ToolStripMenuItem
    Private WithEvents ParcelNumberToolStripMenuItem As ToolStripMenuItem
    Private WithEvents StateToolStripMenuItem As ToolStripMenuItem
    Private WithEvents UnitNumberToolStripMenuItem As ToolStripMenuItem
    Private WithEvents ZipCodeToolStripMenuItem As ToolStripMenuItem
    Private WithEvents AccountNumberToolStripMenuItem As ToolStripMenuItem
    Private WithEvents cboCases As ControlsLib.BMComboBox
    Private WithEvents Label3 As Label
    Private WithEvents Label4 As Label
    Private WithEvents nudFontSize As ControlsLib.DJNumericUpDown
    Private WithEvents Label5 As Label
    Private WithEvents cboSort As ControlsLib.BMComboBox
    Private WithEvents chkChooseItems As ControlsLib.TGCheckBox
    Private WithEvents ClientCodeToolStripMenuItem As ToolStripMenuItem
    Private WithEvents InCareOfToolStripMenuItem As ToolStripMenuItem
    Private WithEvents cmbACHOptions As ControlsLib.BMComboBox
    Private WithEvents lblACH As Label
    Private WithEvents chkOmitEmail As ControlsLib.TGCheckBox
    Private WithEvents pbHelpEmailSettings As PictureBox
    Private WithEvents rOccupantUnitAddress As ControlsLib.BMRadioButton
    Private WithEvents rOccupantMailingAddress As ControlsLib.BMRadioButton
    Private WithEvents pnlOccupants As Panel
    Private WithEvents chkThirdParty As ControlsLib.TGCheckBox
    Friend WithEvents pbHelpChooseLabels As System.Windows.Forms.PictureBox
    Private WithEvents chkIncludeExpiredContacts As ControlsLib.TGCheckBox
End Class
