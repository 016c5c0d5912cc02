Partial Class frmCaliberWebClientWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberWebClientWizard))
        Me.cmnuDocs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddLibraryToolStripMenuItem, Me.AddFolderToolStripMenuItem, Me.AddDocumentToolStripMenuItem, Me.ToolStripMenuItem1, Me.SwitchToolStripMenuItem, Me.ShowHideToolStripMenuItem, Me.MoveUpToolStripMenuItem, Me.MoveDownToolStripMenuItem, Me.ToolStripMenuItem2, Me.CopyToolStripMenuItem, Me.CutToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripMenuItem3, Me.RenameToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.SecurityToolStripMenuItem})
        Me.cmnuDocs.Name = "cmnuDocs"
        Me.cmnuDocs.Size = New System.Drawing.Size(156, 308)
        '
        'AddLibraryToolStripMenuItem
        '
        Me.AddLibraryToolStripMenuItem.Name = "AddLibraryToolStripMenuItem"
        Me.AddLibraryToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.AddLibraryToolStripMenuItem.Text = "Add Library"
        '
        'AddFolderToolStripMenuItem
        '
        Me.AddFolderToolStripMenuItem.Name = "AddFolderToolStripMenuItem"
        Me.AddFolderToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.AddFolderToolStripMenuItem.Text = "Add Folder"
        '
        'AddDocumentToolStripMenuItem
        '
        Me.AddDocumentToolStripMenuItem.Name = "AddDocumentToolStripMenuItem"
        Me.AddDocumentToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.AddDocumentToolStripMenuItem.Text = "Add Document"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(152, 6)
        '
        'SwitchToolStripMenuItem
        '
        Me.SwitchToolStripMenuItem.Name = "SwitchToolStripMenuItem"
        Me.SwitchToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.SwitchToolStripMenuItem.Text = "Switch"
        '
        'ShowHideToolStripMenuItem
        '
        Me.ShowHideToolStripMenuItem.Name = "ShowHideToolStripMenuItem"
        Me.ShowHideToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ShowHideToolStripMenuItem.Text = "ShowHide"
        '
        'MoveUpToolStripMenuItem
        '
        Me.MoveUpToolStripMenuItem.Name = "MoveUpToolStripMenuItem"
        Me.MoveUpToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.MoveUpToolStripMenuItem.Text = "Move Up"
        '
        'MoveDownToolStripMenuItem
        '
        Me.MoveDownToolStripMenuItem.Name = "MoveDownToolStripMenuItem"
        Me.MoveDownToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.MoveDownToolStripMenuItem.Text = "Move Down"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(152, 6)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(152, 6)
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.RenameToolStripMenuItem.Text = "Rename"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'SecurityToolStripMenuItem
        '
        Me.SecurityToolStripMenuItem.Name = "SecurityToolStripMenuItem"
        Me.SecurityToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.SecurityToolStripMenuItem.Text = "Security"
        '
        'imageCollection_tlDocs
        '
        Me.imageCollection_tlDocs.ImageStream = CType(resources.GetObject("imageCollection_tlDocs.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imageCollection_tlDocs.InsertGalleryImage("autoexpand_16x16.png", "images/filter%20elements/autoexpand_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/filter%20elements/autoexpand_16x16.png"), 0)
        Me.imageCollection_tlDocs.Images.SetKeyName(0, "autoexpand_16x16.png")
        Me.imageCollection_tlDocs.InsertGalleryImage("open_16x16.png", "images/actions/open_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/open_16x16.png"), 1)
        Me.imageCollection_tlDocs.Images.SetKeyName(1, "open_16x16.png")
        Me.imageCollection_tlDocs.InsertGalleryImage("zoom_16x16.png", "images/zoom/zoom_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/zoom/zoom_16x16.png"), 2)
        Me.imageCollection_tlDocs.Images.SetKeyName(2, "zoom_16x16.png")
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem15, Me.LayoutControlItem17, Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem21})
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(837, 531)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.gcDocs
        Me.LayoutControlItem15.Location = New System.Drawing.Point(305, 35)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(512, 459)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.tlDocs
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 35)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(305, 459)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.tsFilesContainer
        Me.LayoutControlItem18.Location = New System.Drawing.Point(305, 0)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(512, 35)
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.tsDocsContainer
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(305, 35)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.lbl_Documents_Status
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 494)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(817, 17)
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'wpLinks
        '
        Me.wpLinks.Name = "wpLinks"
        Me.wpLinks.Size = New System.Drawing.Size(837, 531)
        Me.wpLinks.Text = "Links"
        '
        'wpClientPaymentProvider
        '
        Me.wpClientPaymentProvider.Controls.Add(Me.layoutControl_PaymentProvider_Client)
        Me.wpClientPaymentProvider.DescriptionText = "Client Payment Provider"
        Me.wpClientPaymentProvider.Name = "wpClientPaymentProvider"
        Me.wpClientPaymentProvider.Size = New System.Drawing.Size(837, 531)
        Me.wpClientPaymentProvider.Text = "Client Payment Provider"
        '
        'layoutControl_PaymentProvider_Client
        '
        Me.layoutControl_PaymentProvider_Client.Controls.Add(Me.rg_PaymentOptions_Options)
        Me.layoutControl_PaymentProvider_Client.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControl_PaymentProvider_Client.Location = New System.Drawing.Point(0, 0)
        Me.layoutControl_PaymentProvider_Client.Name = "layoutControl_PaymentProvider_Client"
        Me.layoutControl_PaymentProvider_Client.Root = Me.LayoutControlGroup4
        Me.layoutControl_PaymentProvider_Client.Size = New System.Drawing.Size(837, 531)
        Me.layoutControl_PaymentProvider_Client.TabIndex = 0
        Me.layoutControl_PaymentProvider_Client.Text = "LayoutControl1"
        '
        'rg_PaymentOptions_Options
        '
        Me.rg_PaymentOptions_Options.Location = New System.Drawing.Point(101, 12)
        Me.rg_PaymentOptions_Options.MenuManager = Me.barManMain
        Me.rg_PaymentOptions_Options.Name = "rg_PaymentOptions_Options"
        Me.rg_PaymentOptions_Options.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "None"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Selected Provider(s):")})
        Me.rg_PaymentOptions_Options.Size = New System.Drawing.Size(724, 111)
        Me.rg_PaymentOptions_Options.StyleController = Me.layoutControl_PaymentProvider_Client
        Me.rg_PaymentOptions_Options.TabIndex = 4
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutControlGroup4.GroupBordersVisible = False
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lci_PaymentOptions_rgOptions, Me.lcg_PaymentOptions_Boxes})
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(837, 531)
        Me.LayoutControlGroup4.TextVisible = False
        '
        'lci_PaymentOptions_rgOptions
        '
        Me.lci_PaymentOptions_rgOptions.Control = Me.rg_PaymentOptions_Options
        Me.lci_PaymentOptions_rgOptions.Location = New System.Drawing.Point(0, 0)
        Me.lci_PaymentOptions_rgOptions.Name = "lci_PaymentOptions_rgOptions"
        Me.lci_PaymentOptions_rgOptions.Size = New System.Drawing.Size(817, 115)
        Me.lci_PaymentOptions_rgOptions.Text = "Payment Options:"
        Me.lci_PaymentOptions_rgOptions.TextSize = New System.Drawing.Size(86, 13)
        '
        'lcg_PaymentOptions_Boxes
        '
        Me.lcg_PaymentOptions_Boxes.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.EmptySpaceItem1})
        Me.lcg_PaymentOptions_Boxes.Location = New System.Drawing.Point(0, 115)
        Me.lcg_PaymentOptions_Boxes.Name = "lcg_PaymentOptions_Boxes"
        Me.lcg_PaymentOptions_Boxes.Size = New System.Drawing.Size(817, 396)
        Me.lcg_PaymentOptions_Boxes.Text = "Selected Providers:"
        '
        'wpEnableDisable
        '
        Me.wpEnableDisable.Controls.Add(Me.layoutControlEnableDisable)
        Me.wpEnableDisable.Name = "wpEnableDisable"
        Me.wpEnableDisable.Size = New System.Drawing.Size(837, 531)
        Me.wpEnableDisable.Text = "Turn Caliber Portal On/Off"
        '
        'layoutControlEnableDisable
        '
        Me.layoutControlEnableDisable.Controls.Add(Me.btn_EnableDisable_TurnOnOff)
        Me.layoutControlEnableDisable.Controls.Add(Me.lbl_EnableDisable_MainLabel)
        Me.layoutControlEnableDisable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControlEnableDisable.Location = New System.Drawing.Point(0, 0)
        Me.layoutControlEnableDisable.Name = "layoutControlEnableDisable"
        Me.layoutControlEnableDisable.Root = Me.LayoutControlGroup9
        Me.layoutControlEnableDisable.Size = New System.Drawing.Size(837, 531)
        Me.layoutControlEnableDisable.TabIndex = 0
        Me.layoutControlEnableDisable.Text = "LayoutControl1"
        '
        'btn_EnableDisable_TurnOnOff
        '
        Me.btn_EnableDisable_TurnOnOff.Location = New System.Drawing.Point(175, 29)
        Me.btn_EnableDisable_TurnOnOff.Name = "btn_EnableDisable_TurnOnOff"
        Me.btn_EnableDisable_TurnOnOff.Size = New System.Drawing.Size(486, 22)
        Me.btn_EnableDisable_TurnOnOff.StyleController = Me.layoutControlEnableDisable
        Me.btn_EnableDisable_TurnOnOff.TabIndex = 5
        Me.btn_EnableDisable_TurnOnOff.Text = "Turn Caliber Portal OFF for this client"
        '
        'lbl_EnableDisable_MainLabel
        '
        Me.lbl_EnableDisable_MainLabel.Location = New System.Drawing.Point(175, 12)
        Me.lbl_EnableDisable_MainLabel.Name = "lbl_EnableDisable_MainLabel"
        Me.lbl_EnableDisable_MainLabel.Size = New System.Drawing.Size(232, 13)
        Me.lbl_EnableDisable_MainLabel.StyleController = Me.layoutControlEnableDisable
        Me.lbl_EnableDisable_MainLabel.TabIndex = 4
        Me.lbl_EnableDisable_MainLabel.Text = "Caliber Portal is currently ENABLED for this client"
        '
        'LayoutControlGroup9
        '
        Me.LayoutControlGroup9.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutControlGroup9.GroupBordersVisible = False
        Me.LayoutControlGroup9.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lci_EnableDisable_MainLabel, Me.EmptySpaceItem2, Me.LayoutControlItem23, Me.EmptySpaceItem9, Me.EmptySpaceItem8, Me.EmptySpaceItem12, Me.EmptySpaceItem10})
        Me.LayoutControlGroup9.Name = "LayoutControlGroup9"
        Me.LayoutControlGroup9.Size = New System.Drawing.Size(837, 531)
        Me.LayoutControlGroup9.TextVisible = False
        '
        'lci_EnableDisable_MainLabel
        '
        Me.lci_EnableDisable_MainLabel.Control = Me.lbl_EnableDisable_MainLabel
        Me.lci_EnableDisable_MainLabel.Location = New System.Drawing.Point(163, 0)
        Me.lci_EnableDisable_MainLabel.Name = "lci_EnableDisable_MainLabel"
        Me.lci_EnableDisable_MainLabel.Size = New System.Drawing.Size(236, 17)
        Me.lci_EnableDisable_MainLabel.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_EnableDisable_MainLabel.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(163, 43)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(490, 468)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.btn_EnableDisable_TurnOnOff
        Me.LayoutControlItem23.Location = New System.Drawing.Point(163, 17)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(490, 26)
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextVisible = False
        '
        'EmptySpaceItem9
        '
        Me.EmptySpaceItem9.AllowHotTrack = False
        Me.EmptySpaceItem9.Location = New System.Drawing.Point(0, 17)
        Me.EmptySpaceItem9.Name = "EmptySpaceItem9"
        Me.EmptySpaceItem9.Size = New System.Drawing.Size(163, 494)
        Me.EmptySpaceItem9.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem8
        '
        Me.EmptySpaceItem8.AllowHotTrack = False
        Me.EmptySpaceItem8.Location = New System.Drawing.Point(653, 17)
        Me.EmptySpaceItem8.Name = "EmptySpaceItem8"
        Me.EmptySpaceItem8.Size = New System.Drawing.Size(164, 494)
        Me.EmptySpaceItem8.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem12
        '
        Me.EmptySpaceItem12.AllowHotTrack = False
        Me.EmptySpaceItem12.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem12.Name = "EmptySpaceItem12"
        Me.EmptySpaceItem12.Size = New System.Drawing.Size(163, 17)
        Me.EmptySpaceItem12.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem10
        '
        Me.EmptySpaceItem10.AllowHotTrack = False
        Me.EmptySpaceItem10.Location = New System.Drawing.Point(399, 0)
        Me.EmptySpaceItem10.Name = "EmptySpaceItem10"
        Me.EmptySpaceItem10.Size = New System.Drawing.Size(418, 17)
        Me.EmptySpaceItem10.TextSize = New System.Drawing.Size(0, 0)
        '
        'wpClientList
        '
        Me.wpClientList.Controls.Add(Me.layoutControlClients)
        Me.wpClientList.Name = "wpClientList"
        Me.wpClientList.Size = New System.Drawing.Size(837, 531)
        Me.wpClientList.Text = "Clients"
        '
        'layoutControlClients
        '
        Me.layoutControlClients.Controls.Add(Me.dgClients)
        Me.layoutControlClients.Controls.Add(Me.lbl_Clients_LabelTwo)
        Me.layoutControlClients.Controls.Add(Me.lbl_Clients_LabelOne)
        Me.layoutControlClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControlClients.Location = New System.Drawing.Point(0, 0)
        Me.layoutControlClients.Name = "layoutControlClients"
        Me.layoutControlClients.Root = Me.LayoutControlGroup10
        Me.layoutControlClients.Size = New System.Drawing.Size(837, 531)
        Me.layoutControlClients.TabIndex = 0
        Me.layoutControlClients.Text = "LayoutControl1"
        '
        'dgClients
        '
        Me.dgClients.AllowGridPopupMenu = True
        Me.dgClients.AllowUserToAddRows = False
        Me.dgClients.AllowUserToDeleteRows = False
        Me.dgClients.AllowUserToEditRows = False
        Me.dgClients.AllowUserToOrderColumns = False
        Me.dgClients.AllowUserToResizeColumns = False
        Me.dgClients.AllowUserToResizeRows = False
        Me.dgClients.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgClients.AutoSelectFirstRow = True
        Me.dgClients.AutoSizeColumnsMode = Nothing
        Me.dgClients.BackGroundColor = System.Drawing.Color.Empty
        Me.dgClients.CellBorderStyle = Nothing
        Me.dgClients.Cells = Nothing
        Me.dgClients.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgClients.ColumnHeadersHeightSizeMode = 0
        Me.dgClients.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colClient})
        Me.dgClients.CurrentCell = Nothing
        Me.dgClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgClients.CustomDraw = False
        Me.dgClients.CustomSort = False
        Me.dgClients.DisableColumnChanging = False
        Me.dgClients.DisableReorder = False
        Me.dgClients.ExtraViewSettingsString = ""
        Me.dgClients.Location = New System.Drawing.Point(12, 12)
        Me.dgClients.MultiSelect = False
        Me.dgClients.Name = "dgClients"
        Me.dgClients.ReadOnly = False
        Me.dgClients.RowHeadersVisible = False
        Me.dgClients.RowHeadersWidthSizeMode = 0
        Me.dgClients.Rows = CType(resources.GetObject("dgClients.Rows"), System.Collections.ArrayList)
        Me.dgClients.RowsDefaultCellStyle = Nothing
        Me.dgClients.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgClients.SelectionMode = True
        Me.dgClients.ShowEditingIcon = False
        Me.dgClients.Size = New System.Drawing.Size(445, 507)
        Me.dgClients.TabIndex = 7
        Me.dgClients.ViewSettingsFolderName = "Caliber"
        '
        'colCheck
        '
        Me.colCheck.HeaderText = "Selected"
        Me.colCheck.MinimumWidth = 30
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Width = 30
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        '
        'lbl_Clients_LabelTwo
        '
        Me.lbl_Clients_LabelTwo.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Clients_LabelTwo.Appearance.Options.UseFont = True
        Me.lbl_Clients_LabelTwo.Appearance.Options.UseTextOptions = True
        Me.lbl_Clients_LabelTwo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lbl_Clients_LabelTwo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_Clients_LabelTwo.Location = New System.Drawing.Point(461, 55)
        Me.lbl_Clients_LabelTwo.Name = "lbl_Clients_LabelTwo"
        Me.lbl_Clients_LabelTwo.Size = New System.Drawing.Size(364, 26)
        Me.lbl_Clients_LabelTwo.StyleController = Me.layoutControlClients
        Me.lbl_Clients_LabelTwo.TabIndex = 6
        Me.lbl_Clients_LabelTwo.Text = "Only users with 'Administrator' privileges can activate or deactivate clients who" &
    " are using Caliber Portal."
        '
        'lbl_Clients_LabelOne
        '
        Me.lbl_Clients_LabelOne.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Clients_LabelOne.Appearance.Options.UseFont = True
        Me.lbl_Clients_LabelOne.Appearance.Options.UseTextOptions = True
        Me.lbl_Clients_LabelOne.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lbl_Clients_LabelOne.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_Clients_LabelOne.Location = New System.Drawing.Point(461, 12)
        Me.lbl_Clients_LabelOne.Name = "lbl_Clients_LabelOne"
        Me.lbl_Clients_LabelOne.Size = New System.Drawing.Size(364, 39)
        Me.lbl_Clients_LabelOne.StyleController = Me.layoutControlClients
        Me.lbl_Clients_LabelOne.TabIndex = 5
        Me.lbl_Clients_LabelOne.Text = resources.GetString("lbl_Clients_LabelOne.Text")
        '
        'LayoutControlGroup10
        '
        Me.LayoutControlGroup10.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutControlGroup10.GroupBordersVisible = False
        Me.LayoutControlGroup10.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem29, Me.LayoutControlItem30, Me.LayoutControlItem28})
        Me.LayoutControlGroup10.Name = "LayoutControlGroup10"
        Me.LayoutControlGroup10.Size = New System.Drawing.Size(837, 531)
        Me.LayoutControlGroup10.TextVisible = False
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.Control = Me.lbl_Clients_LabelOne
        Me.LayoutControlItem29.Location = New System.Drawing.Point(449, 0)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(368, 43)
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem29.TextVisible = False
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.Control = Me.lbl_Clients_LabelTwo
        Me.LayoutControlItem30.Location = New System.Drawing.Point(449, 43)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(368, 468)
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem30.TextVisible = False
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.dgClients
        Me.LayoutControlItem28.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(449, 511)
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem28.TextVisible = False
        '
        'wpSettingsGlobalMiscSettings
        '
        Me.wpSettingsGlobalMiscSettings.Controls.Add(Me.layoutControl_Settings_GlobalMisc)
        Me.wpSettingsGlobalMiscSettings.Name = "wpSettingsGlobalMiscSettings"
        Me.wpSettingsGlobalMiscSettings.Size = New System.Drawing.Size(837, 531)
        Me.wpSettingsGlobalMiscSettings.Text = "Settings: Miscellaneous"
        '
        'layoutControl_Settings_GlobalMisc
        '
        Me.layoutControl_Settings_GlobalMisc.Controls.Add(Me.txt_Settings_GlobalMisc_FailMessage)
        Me.layoutControl_Settings_GlobalMisc.Controls.Add(Me.cb_Settings_GlobalMisc_AllowUnitAddress)
        Me.layoutControl_Settings_GlobalMisc.Controls.Add(Me.cb_Settings_GlobalMisc_ShowFullLoginScreen)
        Me.layoutControl_Settings_GlobalMisc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControl_Settings_GlobalMisc.Location = New System.Drawing.Point(0, 0)
        Me.layoutControl_Settings_GlobalMisc.Name = "layoutControl_Settings_GlobalMisc"
        Me.layoutControl_Settings_GlobalMisc.Root = Me.LayoutControlGroup11
        Me.layoutControl_Settings_GlobalMisc.Size = New System.Drawing.Size(837, 531)
        Me.layoutControl_Settings_GlobalMisc.TabIndex = 0
        Me.layoutControl_Settings_GlobalMisc.Text = "LayoutControl1"
        '
        'txt_Settings_GlobalMisc_FailMessage
        '
        Me.txt_Settings_GlobalMisc_FailMessage.Location = New System.Drawing.Point(12, 74)
        Me.txt_Settings_GlobalMisc_FailMessage.MenuManager = Me.barManMain
        Me.txt_Settings_GlobalMisc_FailMessage.Name = "txt_Settings_GlobalMisc_FailMessage"
        Me.txt_Settings_GlobalMisc_FailMessage.Size = New System.Drawing.Size(813, 201)
        Me.txt_Settings_GlobalMisc_FailMessage.StyleController = Me.layoutControl_Settings_GlobalMisc
        Me.txt_Settings_GlobalMisc_FailMessage.TabIndex = 6
        '
        'cb_Settings_GlobalMisc_AllowUnitAddress
        '
        Me.cb_Settings_GlobalMisc_AllowUnitAddress.Location = New System.Drawing.Point(12, 35)
        Me.cb_Settings_GlobalMisc_AllowUnitAddress.MenuManager = Me.barManMain
        Me.cb_Settings_GlobalMisc_AllowUnitAddress.Name = "cb_Settings_GlobalMisc_AllowUnitAddress"
        Me.cb_Settings_GlobalMisc_AllowUnitAddress.Properties.Caption = "Allow Unit Address to be used to create new homeowner accounts"
        Me.cb_Settings_GlobalMisc_AllowUnitAddress.Size = New System.Drawing.Size(813, 19)
        Me.cb_Settings_GlobalMisc_AllowUnitAddress.StyleController = Me.layoutControl_Settings_GlobalMisc
        Me.cb_Settings_GlobalMisc_AllowUnitAddress.TabIndex = 5
        '
        'cb_Settings_GlobalMisc_ShowFullLoginScreen
        '
        Me.cb_Settings_GlobalMisc_ShowFullLoginScreen.Location = New System.Drawing.Point(12, 12)
        Me.cb_Settings_GlobalMisc_ShowFullLoginScreen.MenuManager = Me.barManMain
        Me.cb_Settings_GlobalMisc_ShowFullLoginScreen.Name = "cb_Settings_GlobalMisc_ShowFullLoginScreen"
        Me.cb_Settings_GlobalMisc_ShowFullLoginScreen.Properties.Caption = "Show full login screen"
        Me.cb_Settings_GlobalMisc_ShowFullLoginScreen.Size = New System.Drawing.Size(813, 19)
        Me.cb_Settings_GlobalMisc_ShowFullLoginScreen.StyleController = Me.layoutControl_Settings_GlobalMisc
        Me.cb_Settings_GlobalMisc_ShowFullLoginScreen.TabIndex = 4
        '
        'LayoutControlGroup11
        '
        Me.LayoutControlGroup11.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutControlGroup11.GroupBordersVisible = False
        Me.LayoutControlGroup11.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lci_Settings_GlobalMisc_ShowFullLogin, Me.EmptySpaceItem11, Me.lci_Settings_GlobalMisc_AllowUnitAddress, Me.lci_Settings_GlobalMisc_FailMessage})
        Me.LayoutControlGroup11.Name = "LayoutControlGroup11"
        Me.LayoutControlGroup11.Size = New System.Drawing.Size(837, 531)
        Me.LayoutControlGroup11.TextVisible = False
        '
        'lci_Settings_GlobalMisc_ShowFullLogin
        '
        Me.lci_Settings_GlobalMisc_ShowFullLogin.Control = Me.cb_Settings_GlobalMisc_ShowFullLoginScreen
        Me.lci_Settings_GlobalMisc_ShowFullLogin.Location = New System.Drawing.Point(0, 0)
        Me.lci_Settings_GlobalMisc_ShowFullLogin.Name = "lci_Settings_GlobalMisc_ShowFullLogin"
        Me.lci_Settings_GlobalMisc_ShowFullLogin.Size = New System.Drawing.Size(817, 23)
        Me.lci_Settings_GlobalMisc_ShowFullLogin.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_Settings_GlobalMisc_ShowFullLogin.TextVisible = False
        '
        'EmptySpaceItem11
        '
        Me.EmptySpaceItem11.AllowHotTrack = False
        Me.EmptySpaceItem11.Location = New System.Drawing.Point(0, 267)
        Me.EmptySpaceItem11.Name = "EmptySpaceItem11"
        Me.EmptySpaceItem11.Size = New System.Drawing.Size(817, 244)
        Me.EmptySpaceItem11.TextSize = New System.Drawing.Size(0, 0)
        '
        'lci_Settings_GlobalMisc_AllowUnitAddress
        '
        Me.lci_Settings_GlobalMisc_AllowUnitAddress.Control = Me.cb_Settings_GlobalMisc_AllowUnitAddress
        Me.lci_Settings_GlobalMisc_AllowUnitAddress.Location = New System.Drawing.Point(0, 23)
        Me.lci_Settings_GlobalMisc_AllowUnitAddress.Name = "lci_Settings_GlobalMisc_AllowUnitAddress"
        Me.lci_Settings_GlobalMisc_AllowUnitAddress.Size = New System.Drawing.Size(817, 23)
        Me.lci_Settings_GlobalMisc_AllowUnitAddress.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_Settings_GlobalMisc_AllowUnitAddress.TextVisible = False
        '
        'lci_Settings_GlobalMisc_FailMessage
        '
        Me.lci_Settings_GlobalMisc_FailMessage.Control = Me.txt_Settings_GlobalMisc_FailMessage
        Me.lci_Settings_GlobalMisc_FailMessage.Location = New System.Drawing.Point(0, 46)
        Me.lci_Settings_GlobalMisc_FailMessage.Name = "lci_Settings_GlobalMisc_FailMessage"
        Me.lci_Settings_GlobalMisc_FailMessage.Size = New System.Drawing.Size(817, 221)
        Me.lci_Settings_GlobalMisc_FailMessage.Text = "Text to appear when a user account cannot be found:"
        Me.lci_Settings_GlobalMisc_FailMessage.TextLocation = DevExpress.Utils.Locations.Top
        Me.lci_Settings_GlobalMisc_FailMessage.TextSize = New System.Drawing.Size(261, 13)
        '
        'wpGlobalPaymentOptions
        '
        Me.wpGlobalPaymentOptions.Controls.Add(Me.layoutControlGlobalPaymentProviders)
        Me.wpGlobalPaymentOptions.Name = "wpGlobalPaymentOptions"
        Me.wpGlobalPaymentOptions.Size = New System.Drawing.Size(837, 531)
        '
        'layoutControlGlobalPaymentProviders
        '
        Me.layoutControlGlobalPaymentProviders.Controls.Add(Me.pnlProviders)
        Me.layoutControlGlobalPaymentProviders.Controls.Add(Me.Panel3)
        Me.layoutControlGlobalPaymentProviders.Controls.Add(Me.btnPropagateProviderSettings)
        Me.layoutControlGlobalPaymentProviders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControlGlobalPaymentProviders.Location = New System.Drawing.Point(0, 0)
        Me.layoutControlGlobalPaymentProviders.Name = "layoutControlGlobalPaymentProviders"
        Me.layoutControlGlobalPaymentProviders.Root = Me.LayoutControlGroup12
        Me.layoutControlGlobalPaymentProviders.Size = New System.Drawing.Size(837, 531)
        Me.layoutControlGlobalPaymentProviders.TabIndex = 8
        Me.layoutControlGlobalPaymentProviders.Text = "LayoutControl1"
        '
        'pnlProviders
        '
        Me.pnlProviders.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlProviders.Appearance.Options.UseBackColor = True
        Me.pnlProviders.AutoSize = True
        Me.pnlProviders.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnlProviders.FireScrollEventOnMouseWheel = True
        Me.pnlProviders.Location = New System.Drawing.Point(24, 42)
        Me.pnlProviders.Name = "pnlProviders"
        Me.pnlProviders.Size = New System.Drawing.Size(566, 465)
        Me.pnlProviders.TabIndex = 7
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.rUseUnitAddress)
        Me.Panel3.Controls.Add(Me.rUseMailingAddress)
        Me.Panel3.Location = New System.Drawing.Point(618, 42)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(195, 84)
        Me.Panel3.TabIndex = 5
        '
        'rUseUnitAddress
        '
        Me.rUseUnitAddress.AutoSize = True
        Me.rUseUnitAddress.Location = New System.Drawing.Point(12, 39)
        Me.rUseUnitAddress.Name = "rUseUnitAddress"
        Me.rUseUnitAddress.Size = New System.Drawing.Size(111, 17)
        Me.rUseUnitAddress.TabIndex = 1
        Me.rUseUnitAddress.Text = "Use UNIT address"
        Me.rUseUnitAddress.UseVisualStyleBackColor = False
        '
        'rUseMailingAddress
        '
        Me.rUseMailingAddress.AutoSize = True
        Me.rUseMailingAddress.Checked = True
        Me.rUseMailingAddress.Location = New System.Drawing.Point(12, 16)
        Me.rUseMailingAddress.Name = "rUseMailingAddress"
        Me.rUseMailingAddress.Size = New System.Drawing.Size(129, 17)
        Me.rUseMailingAddress.TabIndex = 0
        Me.rUseMailingAddress.TabStop = True
        Me.rUseMailingAddress.Text = "Use MAILING address"
        Me.rUseMailingAddress.UseVisualStyleBackColor = False
        '
        'btnPropagateProviderSettings
        '
        Me.btnPropagateProviderSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPropagateProviderSettings.Location = New System.Drawing.Point(618, 130)
        Me.btnPropagateProviderSettings.Name = "btnPropagateProviderSettings"
        Me.btnPropagateProviderSettings.Size = New System.Drawing.Size(195, 22)
        Me.btnPropagateProviderSettings.StyleController = Me.layoutControlGlobalPaymentProviders
        Me.btnPropagateProviderSettings.TabIndex = 6
        Me.btnPropagateProviderSettings.Text = "Propagate Provider Settings"
        '
        'LayoutControlGroup12
        '
        Me.LayoutControlGroup12.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutControlGroup12.GroupBordersVisible = False
        Me.LayoutControlGroup12.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.EmptySpaceItem13, Me.lcg_PaymentProviders_Global, Me.lcg_PaymentProviders_AddressSettings})
        Me.LayoutControlGroup12.Name = "LayoutControlGroup12"
        Me.LayoutControlGroup12.Size = New System.Drawing.Size(837, 531)
        Me.LayoutControlGroup12.TextVisible = False
        '
        'EmptySpaceItem13
        '
        Me.EmptySpaceItem13.AllowHotTrack = False
        Me.EmptySpaceItem13.Location = New System.Drawing.Point(594, 156)
        Me.EmptySpaceItem13.Name = "EmptySpaceItem13"
        Me.EmptySpaceItem13.Size = New System.Drawing.Size(223, 355)
        Me.EmptySpaceItem13.TextSize = New System.Drawing.Size(0, 0)
        '
        'lcg_PaymentProviders_Global
        '
        Me.lcg_PaymentProviders_Global.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem33})
        Me.lcg_PaymentProviders_Global.Location = New System.Drawing.Point(0, 0)
        Me.lcg_PaymentProviders_Global.Name = "lcg_PaymentProviders_Global"
        Me.lcg_PaymentProviders_Global.Size = New System.Drawing.Size(594, 511)
        Me.lcg_PaymentProviders_Global.Text = "Payment Providers"
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.Control = Me.pnlProviders
        Me.LayoutControlItem33.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(570, 469)
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem33.TextVisible = False
        '
        'lcg_PaymentProviders_AddressSettings
        '
        Me.lcg_PaymentProviders_AddressSettings.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem32, Me.LayoutControlItem31})
        Me.lcg_PaymentProviders_AddressSettings.Location = New System.Drawing.Point(594, 0)
        Me.lcg_PaymentProviders_AddressSettings.Name = "lcg_PaymentProviders_AddressSettings"
        Me.lcg_PaymentProviders_AddressSettings.Size = New System.Drawing.Size(223, 156)
        Me.lcg_PaymentProviders_AddressSettings.Text = "Misc"
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.Control = Me.Panel3
        Me.LayoutControlItem32.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(199, 88)
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem32.TextVisible = False
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.Control = Me.btnPropagateProviderSettings
        Me.LayoutControlItem31.Location = New System.Drawing.Point(0, 88)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(199, 26)
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem31.TextVisible = False
        '
        'lcgMain
        '
        Me.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.lcgMain.GroupBordersVisible = False
        Me.lcgMain.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lciWizard})
        Me.lcgMain.Name = "lcgMain"
        Me.lcgMain.Size = New System.Drawing.Size(921, 723)
        Me.lcgMain.TextVisible = False
        '
        'lciWizard
        '
        Me.lciWizard.Control = Me.wizMain
        Me.lciWizard.Location = New System.Drawing.Point(0, 0)
        Me.lciWizard.Name = "lciWizard"
        Me.lciWizard.Size = New System.Drawing.Size(901, 703)
        Me.lciWizard.TextSize = New System.Drawing.Size(0, 0)
        Me.lciWizard.TextVisible = False
        '
        'Bar1
        '
        Me.Bar1.BarName = "Files"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Files"
        '
        'aceDirectoryParent
        '
        Me.aceDirectoryParent.Expanded = True
        Me.aceDirectoryParent.Name = "aceDirectoryParent"
        Me.aceDirectoryParent.Text = "Directory"
        '
        'aceDirectoryClientContacts
        '
        Me.aceDirectoryClientContacts.Name = "aceDirectoryClientContacts"
        Me.aceDirectoryClientContacts.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceDirectoryClientContacts.Text = "Client Contacts"
        '
        'aceDirectoryContacts
        '
        Me.aceDirectoryContacts.Name = "aceDirectoryContacts"
        Me.aceDirectoryContacts.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceDirectoryContacts.Text = "Contacts"
        '
        'LayoutControlGroup6
        '
        Me.LayoutControlGroup6.Location = New System.Drawing.Point(0, 200)
        Me.LayoutControlGroup6.Name = "LayoutControlGroup6"
        Me.LayoutControlGroup6.Size = New System.Drawing.Size(632, 65)
        '
        'LayoutControlGroup8
        '
        Me.LayoutControlGroup8.Location = New System.Drawing.Point(0, 86)
        Me.LayoutControlGroup8.Name = "LayoutControlGroup8"
        Me.LayoutControlGroup8.Size = New System.Drawing.Size(408, 66)
        '
        'ofd1
        '
        Me.ofd1.Filter = "All files (*.*)|*.*"
        '
        'cmnuFiles
        '
        Me.cmnuFiles.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewDocumentToolStripMenuItem, Me.ViewDocumentToolStripMenuItem, Me.EditNameToolStripMenuItem, Me.UploadReplacementFileToolStripMenuItem, Me.DeleteDocumentToolStripMenuItem, Me.CopyDocument, Me.ToolStripMenuItem4, Me.WebToolStripMenuItem, Me.ResaleToolStripMenuItem, Me.ToolStripMenuItem5, Me.MoveUpToolStripMenuItem1, Me.MoveDownToolStripMenuItem1})
        Me.cmnuFiles.Name = "cmnuFiles"
        Me.cmnuFiles.Size = New System.Drawing.Size(206, 236)
        '
        'AddNewDocumentToolStripMenuItem
        '
        Me.AddNewDocumentToolStripMenuItem.Name = "AddNewDocumentToolStripMenuItem"
        Me.AddNewDocumentToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.AddNewDocumentToolStripMenuItem.Text = "Add New Document"
        '
        'ViewDocumentToolStripMenuItem
        '
        Me.ViewDocumentToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ViewDocumentToolStripMenuItem.Name = "ViewDocumentToolStripMenuItem"
        Me.ViewDocumentToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ViewDocumentToolStripMenuItem.Text = "View Document"
        '
        'EditNameToolStripMenuItem
        '
        Me.EditNameToolStripMenuItem.Name = "EditNameToolStripMenuItem"
        Me.EditNameToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.EditNameToolStripMenuItem.Text = "Edit Name"
        '
        'UploadReplacementFileToolStripMenuItem
        '
        Me.UploadReplacementFileToolStripMenuItem.Name = "UploadReplacementFileToolStripMenuItem"
        Me.UploadReplacementFileToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.UploadReplacementFileToolStripMenuItem.Text = "Upload Replacement File"
        '
        'DeleteDocumentToolStripMenuItem
        '
        Me.DeleteDocumentToolStripMenuItem.Name = "DeleteDocumentToolStripMenuItem"
        Me.DeleteDocumentToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.DeleteDocumentToolStripMenuItem.Text = "Delete Document"
        '
        'CopyDocument
        '
        Me.CopyDocument.Name = "CopyDocument"
        Me.CopyDocument.Size = New System.Drawing.Size(205, 22)
        Me.CopyDocument.Text = "Copy Document"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(202, 6)
        '
        'WebToolStripMenuItem
        '
        Me.WebToolStripMenuItem.CheckOnClick = True
        Me.WebToolStripMenuItem.Name = "WebToolStripMenuItem"
        Me.WebToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.WebToolStripMenuItem.Text = "Web"
        '
        'ResaleToolStripMenuItem
        '
        Me.ResaleToolStripMenuItem.CheckOnClick = True
        Me.ResaleToolStripMenuItem.Name = "ResaleToolStripMenuItem"
        Me.ResaleToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ResaleToolStripMenuItem.Text = "Resale"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(202, 6)
        '
        'MoveUpToolStripMenuItem1
        '
        Me.MoveUpToolStripMenuItem1.Name = "MoveUpToolStripMenuItem1"
        Me.MoveUpToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.MoveUpToolStripMenuItem1.Text = "Move Up"
        '
        'MoveDownToolStripMenuItem1
        '
        Me.MoveDownToolStripMenuItem1.Name = "MoveDownToolStripMenuItem1"
        Me.MoveDownToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.MoveDownToolStripMenuItem1.Text = "Move Down"
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(793, 354)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'frmCaliberWebClientWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1103, 723)
        Me.Controls.Add(Me.layoutControlMain)
        Me.Controls.Add(Me.accordionMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCaliberWebClientWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Caliber Portal Client Wizard"
        CType(Me.accordionMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutControlMain.ResumeLayout(False)
        CType(Me.wizMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wizMain.ResumeLayout(False)
        CType(Me.panelBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelBottom.ResumeLayout(False)
        CType(Me.panelTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTop.ResumeLayout(False)
        Me.wpWelcomePage.ResumeLayout(False)
        CType(Me.layoutControlWelcome, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wpSettingsClientContacts.ResumeLayout(False)
        CType(Me.layoutControl_Settings_ClientContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutControl_Settings_ClientContacts.ResumeLayout(False)
        CType(Me.cb_Settings_Invoices_ShowStubImages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barManMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lb_Settings_ServiceRequest_Emails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlSettings_ServiceRequestEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutControlSettings_ServiceRequestEmail.ResumeLayout(False)
        CType(Me.txt_Settings_ServiceRequest_Email.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cb_Settings_ServiceRequest_ToFollowingEmails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cb_Settings_ServiceRequest_ToManager.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cb_Settings_ServiceRequestSendEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lci_Settings_ServiceRequest_BtnResetToGlobal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcg_Settings_ServiceRequest_Settings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcg_ServiceRequest_OtherEmails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lci_Settings_ServiceRequest_lbEmails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lci_Settings_ServiceRequest_txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lci_Settings_ServiceRequest_btnAddEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popMenuEmails, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
