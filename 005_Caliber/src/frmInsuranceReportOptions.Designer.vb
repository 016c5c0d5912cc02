<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmInsuranceReportOptions
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInsuranceReportOptions))
        Me.btnNext = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.rAll = New System.Windows.Forms.RadioButton()
        Me.rOnly = New System.Windows.Forms.RadioButton()
        Me.nudOnly = New ControlsLib.DJNumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlVendor = New System.Windows.Forms.Panel()
        Me.cboVendors = New SharedObjects.kwCombobox()
        Me.rVSelected = New System.Windows.Forms.RadioButton()
        Me.rVAll = New System.Windows.Forms.RadioButton()
        Me.pnlClient = New System.Windows.Forms.Panel()
        Me.cboClients = New SharedObjects.kwCombobox()
        Me.rCSelected = New System.Windows.Forms.RadioButton()
        Me.rCAll = New System.Windows.Forms.RadioButton()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.clstColumns = New ControlsLib.TGCheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.rBoth = New System.Windows.Forms.RadioButton()
        Me.rClient = New System.Windows.Forms.RadioButton()
        Me.rVendor = New System.Windows.Forms.RadioButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnClearSettings = New ControlsLib.DJButton()
        Me.rdoExpiredOnly = New System.Windows.Forms.RadioButton()
        Me.chkIncludeExemptVendors = New ControlsLib.TGCheckBox()
        Me.chkIncludeInactiveVendors = New ControlsLib.TGCheckBox()
        Me.pnlVendorOptions = New System.Windows.Forms.Panel()
        Me.chkIncludeAllPolicies = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVendor.SuspendLayout()
        CType(Me.cboVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVendors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlClient.SuspendLayout()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.btnClearSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeExemptVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeExemptVendors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeInactiveVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeInactiveVendors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVendorOptions.SuspendLayout()
        CType(Me.chkIncludeAllPolicies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnNext.Location = New System.Drawing.Point(321, 455)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(74, 27)
        Me.btnNext.TabIndex = 123
        Me.btnNext.Text = " Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = False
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
        Me.btnCancel.Location = New System.Drawing.Point(401, 455)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 122
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.BackColor = System.Drawing.Color.Transparent
        Me.rAll.Checked = True
        Me.rAll.Location = New System.Drawing.Point(11, 10)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(122, 17)
        Me.rAll.TabIndex = 0
        Me.rAll.TabStop = True
        Me.rAll.Text = "All insurance policies"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'rOnly
        '
        Me.rOnly.AutoSize = True
        Me.rOnly.BackColor = System.Drawing.Color.Transparent
        Me.rOnly.Location = New System.Drawing.Point(11, 56)
        Me.rOnly.Name = "rOnly"
        Me.rOnly.Size = New System.Drawing.Size(176, 17)
        Me.rOnly.TabIndex = 1
        Me.rOnly.Text = "Only policies about to expire in:"
        Me.rOnly.UseVisualStyleBackColor = False
        '
        'nudOnly
        '
        Me.nudOnly.DecimalPlaces = 0
        Me.nudOnly.EditValue = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudOnly.Enabled = False
        Me.nudOnly.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudOnly.Location = New System.Drawing.Point(185, 55)
        Me.nudOnly.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudOnly.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudOnly.Name = "nudOnly"
        Me.nudOnly.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudOnly.Size = New System.Drawing.Size(50, 20)
        Me.nudOnly.TabIndex = 2
        Me.nudOnly.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudOnly.ThousandsSeparator = ","
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(241, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "days"
        '
        'pnlVendor
        '
        Me.pnlVendor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlVendor.BackColor = System.Drawing.Color.Transparent
        Me.pnlVendor.Controls.Add(Me.cboVendors)
        Me.pnlVendor.Controls.Add(Me.rVSelected)
        Me.pnlVendor.Controls.Add(Me.rVAll)
        Me.pnlVendor.Enabled = False
        Me.pnlVendor.Location = New System.Drawing.Point(71, 4)
        Me.pnlVendor.Name = "pnlVendor"
        Me.pnlVendor.Size = New System.Drawing.Size(393, 24)
        Me.pnlVendor.TabIndex = 127
        '
        'cboVendors
        '
        Me.cboVendors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVendors.AutoCompleteCustomSource = resources.GetObject("cboVendors.AutoCompleteCustomSource")
        Me.cboVendors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVendors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboVendors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboVendors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboVendors.DropDownWidth = 0
        Me.cboVendors.DroppedDown = False
        Me.cboVendors.Enabled = False
        Me.cboVendors.FormattingEnabled = False
        Me.cboVendors.Location = New System.Drawing.Point(126, 1)
        Me.cboVendors.MaxDropDownItems = 7
        Me.cboVendors.MustMatch = True
        Me.cboVendors.Name = "cboVendors"
        Me.cboVendors.Size = New System.Drawing.Size(265, 20)
        Me.cboVendors.Sorted = False
        Me.cboVendors.TabIndex = 128
        '
        'rVSelected
        '
        Me.rVSelected.AutoSize = True
        Me.rVSelected.Location = New System.Drawing.Point(53, 2)
        Me.rVSelected.Name = "rVSelected"
        Me.rVSelected.Size = New System.Drawing.Size(66, 17)
        Me.rVSelected.TabIndex = 127
        Me.rVSelected.Text = "Selected"
        Me.rVSelected.UseVisualStyleBackColor = False
        '
        'rVAll
        '
        Me.rVAll.AutoSize = True
        Me.rVAll.Checked = True
        Me.rVAll.Location = New System.Drawing.Point(3, 2)
        Me.rVAll.Name = "rVAll"
        Me.rVAll.Size = New System.Drawing.Size(36, 17)
        Me.rVAll.TabIndex = 126
        Me.rVAll.TabStop = True
        Me.rVAll.Text = "All"
        Me.rVAll.UseVisualStyleBackColor = False
        '
        'pnlClient
        '
        Me.pnlClient.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlClient.BackColor = System.Drawing.Color.Transparent
        Me.pnlClient.Controls.Add(Me.cboClients)
        Me.pnlClient.Controls.Add(Me.rCSelected)
        Me.pnlClient.Controls.Add(Me.rCAll)
        Me.pnlClient.Enabled = False
        Me.pnlClient.Location = New System.Drawing.Point(72, 30)
        Me.pnlClient.Name = "pnlClient"
        Me.pnlClient.Size = New System.Drawing.Size(393, 24)
        Me.pnlClient.TabIndex = 128
        '
        'cboClients
        '
        Me.cboClients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboClients.AutoCompleteCustomSource = resources.GetObject("cboClients.AutoCompleteCustomSource")
        Me.cboClients.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboClients.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboClients.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboClients.DropDownWidth = 0
        Me.cboClients.DroppedDown = False
        Me.cboClients.Enabled = False
        Me.cboClients.FormattingEnabled = False
        Me.cboClients.Location = New System.Drawing.Point(126, 1)
        Me.cboClients.MaxDropDownItems = 7
        Me.cboClients.MustMatch = True
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Size = New System.Drawing.Size(265, 20)
        Me.cboClients.Sorted = False
        Me.cboClients.TabIndex = 128
        '
        'rCSelected
        '
        Me.rCSelected.AutoSize = True
        Me.rCSelected.Location = New System.Drawing.Point(50, 2)
        Me.rCSelected.Name = "rCSelected"
        Me.rCSelected.Size = New System.Drawing.Size(66, 17)
        Me.rCSelected.TabIndex = 127
        Me.rCSelected.Text = "Selected"
        Me.rCSelected.UseVisualStyleBackColor = False
        '
        'rCAll
        '
        Me.rCAll.AutoSize = True
        Me.rCAll.Checked = True
        Me.rCAll.Location = New System.Drawing.Point(2, 2)
        Me.rCAll.Name = "rCAll"
        Me.rCAll.Size = New System.Drawing.Size(36, 17)
        Me.rCAll.TabIndex = 126
        Me.rCAll.TabStop = True
        Me.rCAll.Text = "All"
        Me.rCAll.UseVisualStyleBackColor = False
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = False
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.ImageKey = ""
        Me.btnDown.ImageOptions.Image = CType(resources.GetObject("btnDown.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDown.Location = New System.Drawing.Point(452, 282)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 135
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = False
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.ImageKey = ""
        Me.btnUp.ImageOptions.Image = CType(resources.GetObject("btnUp.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUp.Location = New System.Drawing.Point(452, 253)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 134
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'clstColumns
        '
        Me.clstColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstColumns.ColumnWidth = 150
        Me.clstColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstColumns.FormattingEnabled = False
        Me.clstColumns.IntegralHeight = False
        Me.clstColumns.Items.Add("Insured Name")
        Me.clstColumns.Items.Add("Insured Type")
        Me.clstColumns.Items.Add("Policy Name")
        Me.clstColumns.Items.Add("Insurance Company")
        Me.clstColumns.Items.Add("Policy Number")
        Me.clstColumns.Items.Add("Begin Date")
        Me.clstColumns.Items.Add("Expiration Date")
        Me.clstColumns.Items.Add("Amount")
        Me.clstColumns.Items.Add("Deductible")
        Me.clstColumns.Items.Add("Insurance Type")
        Me.clstColumns.Items.Add("Hold Payments")
        Me.clstColumns.Items.Add("Notes")
        Me.clstColumns.Items.Add("Agent Name")
        Me.clstColumns.Items.Add("Agent Company Name")
        Me.clstColumns.Items.Add("Address1")
        Me.clstColumns.Items.Add("Address2")
        Me.clstColumns.Items.Add("City")
        Me.clstColumns.Items.Add("State")
        Me.clstColumns.Items.Add("ZipCode")
        Me.clstColumns.Items.Add("Country")
        Me.clstColumns.Items.Add("Phone")
        Me.clstColumns.Items.Add("Cell")
        Me.clstColumns.Items.Add("Fax")
        Me.clstColumns.Items.Add("Email")
        Me.clstColumns.Items.Add("Mgmt Co Add'l Insured")
        Me.clstColumns.Items.Add("Exempt")
        Me.clstColumns.Location = New System.Drawing.Point(8, 256)
        Me.clstColumns.MultiColumn = True
        Me.clstColumns.Name = "clstColumns"
        Me.clstColumns.Size = New System.Drawing.Size(439, 185)
        Me.clstColumns.Sorted = False
        Me.clstColumns.TabIndex = 133
        Me.clstColumns.ThreeDCheckBoxes = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 236)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 132
        Me.Label2.Text = "Columns:"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.rBoth)
        Me.Panel3.Controls.Add(Me.rClient)
        Me.Panel3.Controls.Add(Me.rVendor)
        Me.Panel3.Location = New System.Drawing.Point(2, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(68, 75)
        Me.Panel3.TabIndex = 136
        '
        'rBoth
        '
        Me.rBoth.AutoSize = True
        Me.rBoth.Checked = True
        Me.rBoth.Location = New System.Drawing.Point(3, 56)
        Me.rBoth.Name = "rBoth"
        Me.rBoth.Size = New System.Drawing.Size(47, 17)
        Me.rBoth.TabIndex = 2
        Me.rBoth.TabStop = True
        Me.rBoth.Text = "Both"
        Me.rBoth.UseVisualStyleBackColor = False
        '
        'rClient
        '
        Me.rClient.AutoSize = True
        Me.rClient.Location = New System.Drawing.Point(3, 29)
        Me.rClient.Name = "rClient"
        Me.rClient.Size = New System.Drawing.Size(57, 17)
        Me.rClient.TabIndex = 1
        Me.rClient.Text = "Clients"
        Me.rClient.UseVisualStyleBackColor = False
        '
        'rVendor
        '
        Me.rVendor.AutoSize = True
        Me.rVendor.Location = New System.Drawing.Point(3, 3)
        Me.rVendor.Name = "rVendor"
        Me.rVendor.Size = New System.Drawing.Size(64, 17)
        Me.rVendor.TabIndex = 0
        Me.rVendor.Text = "Vendors"
        Me.rVendor.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Panel3)
        Me.Panel4.Controls.Add(Me.pnlVendor)
        Me.Panel4.Controls.Add(Me.pnlClient)
        Me.Panel4.Location = New System.Drawing.Point(8, 105)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(470, 84)
        Me.Panel4.TabIndex = 137
        '
        'btnClearSettings
        '
        Me.btnClearSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClearSettings.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearSettings.ImageKey = ""
        Me.btnClearSettings.Location = New System.Drawing.Point(5, 455)
        Me.btnClearSettings.Name = "btnClearSettings"
        Me.btnClearSettings.Size = New System.Drawing.Size(97, 27)
        Me.btnClearSettings.TabIndex = 138
        Me.btnClearSettings.Text = "Clear Settings"
        Me.btnClearSettings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearSettings.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnClearSettings.UseVisualStyleBackColor = False
        '
        'rdoExpiredOnly
        '
        Me.rdoExpiredOnly.AutoSize = True
        Me.rdoExpiredOnly.BackColor = System.Drawing.Color.Transparent
        Me.rdoExpiredOnly.Location = New System.Drawing.Point(11, 33)
        Me.rdoExpiredOnly.Name = "rdoExpiredOnly"
        Me.rdoExpiredOnly.Size = New System.Drawing.Size(313, 17)
        Me.rdoExpiredOnly.TabIndex = 139
        Me.rdoExpiredOnly.Text = "Only Vendors/Clients with no insurance or expired insurance"
        Me.rdoExpiredOnly.UseVisualStyleBackColor = False
        '
        'chkIncludeExemptVendors
        '
        Me.chkIncludeExemptVendors.AutoCheck = False
        Me.chkIncludeExemptVendors.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeExemptVendors.Location = New System.Drawing.Point(0, 0)
        Me.chkIncludeExemptVendors.Name = "chkIncludeExemptVendors"
        Me.chkIncludeExemptVendors.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeExemptVendors.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeExemptVendors.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeExemptVendors.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeExemptVendors.Properties.AutoHeight = False
        Me.chkIncludeExemptVendors.Properties.Caption = "Include exempt vendors"
        Me.chkIncludeExemptVendors.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeExemptVendors.Size = New System.Drawing.Size(139, 17)
        Me.chkIncludeExemptVendors.TabIndex = 140
        Me.chkIncludeExemptVendors.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeExemptVendors.UseVisualStyleBackColor = False
        '
        'chkIncludeInactiveVendors
        '
        Me.chkIncludeInactiveVendors.AutoCheck = False
        Me.chkIncludeInactiveVendors.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeInactiveVendors.Location = New System.Drawing.Point(0, 17)
        Me.chkIncludeInactiveVendors.Name = "chkIncludeInactiveVendors"
        Me.chkIncludeInactiveVendors.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeInactiveVendors.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeInactiveVendors.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeInactiveVendors.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeInactiveVendors.Properties.AutoHeight = False
        Me.chkIncludeInactiveVendors.Properties.Caption = "Include inactive vendors"
        Me.chkIncludeInactiveVendors.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeInactiveVendors.Size = New System.Drawing.Size(142, 17)
        Me.chkIncludeInactiveVendors.TabIndex = 141
        Me.chkIncludeInactiveVendors.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeInactiveVendors.UseVisualStyleBackColor = False
        '
        'pnlVendorOptions
        '
        Me.pnlVendorOptions.BackColor = System.Drawing.Color.Transparent
        Me.pnlVendorOptions.Controls.Add(Me.chkIncludeInactiveVendors)
        Me.pnlVendorOptions.Controls.Add(Me.chkIncludeExemptVendors)
        Me.pnlVendorOptions.Location = New System.Drawing.Point(14, 194)
        Me.pnlVendorOptions.Name = "pnlVendorOptions"
        Me.pnlVendorOptions.Size = New System.Drawing.Size(149, 40)
        Me.pnlVendorOptions.TabIndex = 142
        '
        'chkIncludeAllPolicies
        '
        Me.chkIncludeAllPolicies.Location = New System.Drawing.Point(29, 75)
        Me.chkIncludeAllPolicies.Name = "chkIncludeAllPolicies"
        Me.chkIncludeAllPolicies.Properties.Caption = "Include policies already expired"
        Me.chkIncludeAllPolicies.Size = New System.Drawing.Size(264, 19)
        Me.chkIncludeAllPolicies.TabIndex = 143
        '
        'frmInsuranceReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(481, 488)
        Me.Controls.Add(Me.chkIncludeAllPolicies)
        Me.Controls.Add(Me.pnlVendorOptions)
        Me.Controls.Add(Me.rdoExpiredOnly)
        Me.Controls.Add(Me.btnClearSettings)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.clstColumns)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudOnly)
        Me.Controls.Add(Me.rOnly)
        Me.Controls.Add(Me.rAll)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Panel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInsuranceReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Insurance Report Options"
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOnly, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVendor.ResumeLayout(False)
        Me.pnlVendor.PerformLayout()
        CType(Me.cboVendors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVendors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlClient.ResumeLayout(False)
        Me.pnlClient.PerformLayout()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        CType(Me.btnClearSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeExemptVendors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeExemptVendors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeInactiveVendors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeInactiveVendors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVendorOptions.ResumeLayout(False)
        CType(Me.chkIncludeAllPolicies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudOnly As ControlsLib.DJNumericUpDown
    Friend WithEvents rOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rAll As System.Windows.Forms.RadioButton
    Friend WithEvents pnlVendor As System.Windows.Forms.Panel
    Friend WithEvents cboVendors As SharedObjects.kwCombobox
    Friend WithEvents rVSelected As System.Windows.Forms.RadioButton
    Friend WithEvents rVAll As System.Windows.Forms.RadioButton
    Friend WithEvents pnlClient As System.Windows.Forms.Panel
    Friend WithEvents cboClients As SharedObjects.kwCombobox
    Friend WithEvents rCSelected As System.Windows.Forms.RadioButton
    Friend WithEvents rCAll As System.Windows.Forms.RadioButton
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents clstColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rBoth As System.Windows.Forms.RadioButton
    Friend WithEvents rClient As System.Windows.Forms.RadioButton
    Friend WithEvents rVendor As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnClearSettings As ControlsLib.DJButton
    Friend WithEvents rdoExpiredOnly As System.Windows.Forms.RadioButton
    Friend WithEvents chkIncludeExemptVendors As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeInactiveVendors As ControlsLib.TGCheckBox
    Friend WithEvents pnlVendorOptions As System.Windows.Forms.Panel
    Friend WithEvents chkIncludeAllPolicies As DevExpress.XtraEditors.CheckEdit
End Class
