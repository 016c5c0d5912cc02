Partial Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberWebClient))
        Me.chkCCProfile.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCCProfile.Properties.AutoHeight = False
        Me.chkCCProfile.Properties.Caption = "Update Profile"
        Me.chkCCProfile.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCProfile.Size = New System.Drawing.Size(94, 19)
        Me.chkCCProfile.TabIndex = 9
        Me.chkCCProfile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCProfile.UseVisualStyleBackColor = False
        '
        'chkCCMaintenance
        '
        Me.chkCCMaintenance.AutoCheck = False
        Me.chkCCMaintenance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCMaintenance.Location = New System.Drawing.Point(16, 120)
        Me.chkCCMaintenance.Name = "chkCCMaintenance"
        Me.chkCCMaintenance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCMaintenance.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCMaintenance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCCMaintenance.Properties.AutoHeight = False
        Me.chkCCMaintenance.Properties.Caption = "Maintenance"
        Me.chkCCMaintenance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCMaintenance.Size = New System.Drawing.Size(87, 19)
        Me.chkCCMaintenance.TabIndex = 8
        Me.chkCCMaintenance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCMaintenance.UseVisualStyleBackColor = False
        '
        'chkCCInvoices
        '
        Me.chkCCInvoices.AutoCheck = False
        Me.chkCCInvoices.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCInvoices.Location = New System.Drawing.Point(16, 97)
        Me.chkCCInvoices.Name = "chkCCInvoices"
        Me.chkCCInvoices.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCInvoices.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCInvoices.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCCInvoices.Properties.AutoHeight = False
        Me.chkCCInvoices.Properties.Caption = "Invoices"
        Me.chkCCInvoices.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCInvoices.Size = New System.Drawing.Size(66, 19)
        Me.chkCCInvoices.TabIndex = 7
        Me.chkCCInvoices.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCInvoices.UseVisualStyleBackColor = False
        '
        'chkCCDocuments
        '
        Me.chkCCDocuments.AutoCheck = False
        Me.chkCCDocuments.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCDocuments.Location = New System.Drawing.Point(16, 74)
        Me.chkCCDocuments.Name = "chkCCDocuments"
        Me.chkCCDocuments.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCDocuments.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCDocuments.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCCDocuments.Properties.AutoHeight = False
        Me.chkCCDocuments.Properties.Caption = "Documents"
        Me.chkCCDocuments.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCDocuments.Size = New System.Drawing.Size(79, 19)
        Me.chkCCDocuments.TabIndex = 6
        Me.chkCCDocuments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCDocuments.UseVisualStyleBackColor = False
        '
        'chkCCDelinquency
        '
        Me.chkCCDelinquency.AutoCheck = False
        Me.chkCCDelinquency.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCDelinquency.Location = New System.Drawing.Point(16, 51)
        Me.chkCCDelinquency.Name = "chkCCDelinquency"
        Me.chkCCDelinquency.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCDelinquency.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCDelinquency.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCCDelinquency.Properties.AutoHeight = False
        Me.chkCCDelinquency.Properties.Caption = "Delinquency"
        Me.chkCCDelinquency.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCDelinquency.Size = New System.Drawing.Size(84, 19)
        Me.chkCCDelinquency.TabIndex = 5
        Me.chkCCDelinquency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCDelinquency.UseVisualStyleBackColor = False
        '
        'chkCCCompliance
        '
        Me.chkCCCompliance.AutoCheck = False
        Me.chkCCCompliance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCCompliance.Location = New System.Drawing.Point(16, 29)
        Me.chkCCCompliance.Name = "chkCCCompliance"
        Me.chkCCCompliance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCCompliance.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCCompliance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCCCompliance.Properties.AutoHeight = False
        Me.chkCCCompliance.Properties.Caption = "Compliance"
        Me.chkCCCompliance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCCompliance.Size = New System.Drawing.Size(80, 19)
        Me.chkCCCompliance.TabIndex = 4
        Me.chkCCCompliance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCCompliance.UseVisualStyleBackColor = False
        '
        'chkCC
        '
        Me.chkCC.AutoCheck = False
        Me.chkCC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCC.Location = New System.Drawing.Point(17, 12)
        Me.chkCC.Name = "chkCC"
        Me.chkCC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCC.Properties.Appearance.Options.UseBackColor = True
        Me.chkCC.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCC.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCC.Properties.AutoHeight = False
        Me.chkCC.Properties.Caption = "Allow Client Contacts (board members)"
        Me.chkCC.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCC.Size = New System.Drawing.Size(212, 19)
        Me.chkCC.TabIndex = 0
        Me.chkCC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCC.UseVisualStyleBackColor = False
        '
        'tpPaymentOptions
        '
        Me.tpPaymentOptions.Appearance.Header.Options.UseTextOptions = True
        Me.tpPaymentOptions.Appearance.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tpPaymentOptions.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.tpPaymentOptions.Appearance.PageClient.Options.UseBackColor = True
        Me.tpPaymentOptions.Controls.Add(Me.rSelectedProviders)
        Me.tpPaymentOptions.Controls.Add(Me.rPONone)
        Me.tpPaymentOptions.Name = "tpPaymentOptions"
        Me.tpPaymentOptions.Size = New System.Drawing.Size(956, 535)
        Me.tpPaymentOptions.Text = "Online Payment Options"
        '
        'rSelectedProviders
        '
        Me.rSelectedProviders.AutoSize = True
        Me.rSelectedProviders.BackColor = System.Drawing.Color.Transparent
        Me.rSelectedProviders.Location = New System.Drawing.Point(17, 37)
        Me.rSelectedProviders.Name = "rSelectedProviders"
        Me.rSelectedProviders.Size = New System.Drawing.Size(122, 17)
        Me.rSelectedProviders.TabIndex = 1
        Me.rSelectedProviders.TabStop = True
        Me.rSelectedProviders.Text = "Selected Provider(s)"
        Me.rSelectedProviders.UseVisualStyleBackColor = False
        '
        'rPONone
        '
        Me.rPONone.AutoSize = True
        Me.rPONone.BackColor = System.Drawing.Color.Transparent
        Me.rPONone.Checked = True
        Me.rPONone.Location = New System.Drawing.Point(17, 14)
        Me.rPONone.Name = "rPONone"
        Me.rPONone.Size = New System.Drawing.Size(50, 17)
        Me.rPONone.TabIndex = 0
        Me.rPONone.TabStop = True
        Me.rPONone.Tag = "0"
        Me.rPONone.Text = "None"
        Me.rPONone.UseVisualStyleBackColor = False
        '
        'tpDocuments
        '
        Me.tpDocuments.Appearance.Header.Options.UseTextOptions = True
        Me.tpDocuments.Appearance.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tpDocuments.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.tpDocuments.Appearance.PageClient.Options.UseBackColor = True
        Me.tpDocuments.BackgroundImage = Global.Caliber.My.Resources.Resources.bg_gold
        Me.tpDocuments.Controls.Add(Me.SplitContainerControl1)
        Me.tpDocuments.Controls.Add(Me.StatusStrip2)
        Me.tpDocuments.Name = "tpDocuments"
        Me.tpDocuments.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDocuments.Size = New System.Drawing.Size(956, 535)
        Me.tpDocuments.Text = "Documents"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.tlDocs)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.tsDocsContainer)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.gcDocs)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.tsFilesContainer)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(950, 507)
        Me.SplitContainerControl1.SplitterPosition = 223
        Me.SplitContainerControl1.TabIndex = 4
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'tlDocs
        '
        Me.tlDocs.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colDocs})
        Me.tlDocs.ContextMenuStrip = Me.cmnuDocs
        Me.tlDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlDocs.Location = New System.Drawing.Point(0, 30)
        Me.tlDocs.Name = "tlDocs"
        Me.tlDocs.OptionsCustomization.AllowBandMoving = False
        Me.tlDocs.OptionsCustomization.AllowBandResizing = False
        Me.tlDocs.OptionsCustomization.AllowColumnMoving = False
        Me.tlDocs.OptionsCustomization.AllowColumnResizing = False
        Me.tlDocs.OptionsCustomization.AllowQuickHideColumns = False
        Me.tlDocs.OptionsDragAndDrop.DragNodesMode = DevExpress.XtraTreeList.DragNodesMode.Single
        Me.tlDocs.OptionsMenu.EnableColumnMenu = False
        Me.tlDocs.OptionsMenu.ShowExpandCollapseItems = False
        Me.tlDocs.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tlDocs.OptionsSelection.SelectNodesOnRightClick = True
        Me.tlDocs.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tlDocs.OptionsView.ShowColumns = False
        Me.tlDocs.OptionsView.ShowHorzLines = False
        Me.tlDocs.OptionsView.ShowIndicator = False
        Me.tlDocs.OptionsView.ShowVertLines = False
        Me.tlDocs.Size = New System.Drawing.Size(223, 477)
        Me.tlDocs.StateImageList = Me.ImageCollection1
        Me.tlDocs.TabIndex = 1
        '
        'colDocs
        '
        Me.colDocs.Caption = "Client Document Library"
        Me.colDocs.FieldName = "CategoryName"
        Me.colDocs.MinWidth = 34
        Me.colDocs.Name = "colDocs"
        Me.colDocs.OptionsColumn.AllowEdit = False
        Me.colDocs.OptionsColumn.AllowMove = False
        Me.colDocs.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.colDocs.OptionsColumn.AllowSort = False
        Me.colDocs.OptionsColumn.ReadOnly = True
        Me.colDocs.OptionsColumn.ShowInCustomizationForm = False
        Me.colDocs.OptionsColumn.ShowInExpressionEditor = False
        Me.colDocs.OptionsFilter.AllowAutoFilter = False
        Me.colDocs.OptionsFilter.AllowFilter = False
        Me.colDocs.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        Me.colDocs.UnboundType = DevExpress.XtraTreeList.Data.UnboundColumnType.Bound
        Me.colDocs.Visible = True
        Me.colDocs.VisibleIndex = 0
        '
        'cmnuDocs
        '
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
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.InsertGalleryImage("autoexpand_16x16.png", "images/filter%20elements/autoexpand_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/filter%20elements/autoexpand_16x16.png"), 0)
        Me.ImageCollection1.Images.SetKeyName(0, "autoexpand_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("open_16x16.png", "images/actions/open_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/open_16x16.png"), 1)
        Me.ImageCollection1.Images.SetKeyName(1, "open_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("zoom_16x16.png", "images/zoom/zoom_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/zoom/zoom_16x16.png"), 2)
        Me.ImageCollection1.Images.SetKeyName(2, "zoom_16x16.png")
        '
        'tsDocsContainer
        '
        Me.tsDocsContainer.CausesValidation = False
        Me.tsDocsContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsDocsContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsDocsContainer.Manager = Me.barMain
        Me.tsDocsContainer.Name = "tsDocsContainer"
        Me.tsDocsContainer.Size = New System.Drawing.Size(223, 30)
        Me.tsDocsContainer.Text = "StandaloneBarDockControl2"
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.tsDocs, Me.tsFiles})
        Me.barMain.DockControls.Add(Me.BarDockControl1)
        Me.barMain.DockControls.Add(Me.BarDockControl2)
        Me.barMain.DockControls.Add(Me.BarDockControl3)
        Me.barMain.DockControls.Add(Me.BarDockControl4)
        Me.barMain.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.barMain.DockControls.Add(Me.tsDocsContainer)
        Me.barMain.DockControls.Add(Me.tsFilesContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbDLResetToMaster, Me.tsbViewClientContactDirectory, Me.tsbViewContactDirectory, Me.tsDocsUp, Me.tsDocsDown, Me.tsDocsAddFolder, Me.tsDocsAddDocument, Me.tsDocsDelete, Me.tsDocsHide, Me.tsFilesAdd, Me.tsFilesView, Me.tsFilesRename, Me.tsFilesDelete, Me.tsFilesUp, Me.tsFilesDown, Me.tsbDirectorySettings})
        Me.barMain.MaxItemId = 16
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDLResetToMaster), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewClientContactDirectory), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewContactDirectory), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDirectorySettings)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "Tools"
        '
        'tsbDLResetToMaster
        '
        Me.tsbDLResetToMaster.Caption = "Reset to Master Settings"
        Me.tsbDLResetToMaster.Id = 0
        Me.tsbDLResetToMaster.ImageOptions.Image = CType(resources.GetObject("tsbDLResetToMaster.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDLResetToMaster.ImageOptions.LargeImage = CType(resources.GetObject("tsbDLResetToMaster.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDLResetToMaster.Name = "tsbDLResetToMaster"
        '
        'tsbViewClientContactDirectory
        '
        Me.tsbViewClientContactDirectory.Caption = "View Client Contact Directory"
        Me.tsbViewClientContactDirectory.Id = 1
        Me.tsbViewClientContactDirectory.ImageOptions.Image = CType(resources.GetObject("tsbViewClientContactDirectory.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbViewClientContactDirectory.ImageOptions.LargeImage = CType(resources.GetObject("tsbViewClientContactDirectory.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbViewClientContactDirectory.Name = "tsbViewClientContactDirectory"
        '
        'tsbViewContactDirectory
        '
        Me.tsbViewContactDirectory.Caption = "View Contact Directory"
        Me.tsbViewContactDirectory.Id = 2
        Me.tsbViewContactDirectory.ImageOptions.Image = CType(resources.GetObject("tsbViewContactDirectory.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbViewContactDirectory.ImageOptions.LargeImage = CType(resources.GetObject("tsbViewContactDirectory.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbViewContactDirectory.Name = "tsbViewContactDirectory"
        '
        'tsbDirectorySettings
        '
        Me.tsbDirectorySettings.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbDirectorySettings.Border = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.tsbDirectorySettings.Caption = "Edit Default Directory Opt-Out Settings"
        Me.tsbDirectorySettings.Id = 15
        Me.tsbDirectorySettings.ItemAppearance.Normal.Options.UseBorderColor = True
        Me.tsbDirectorySettings.Name = "tsbDirectorySettings"
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl1.Manager = Me.barMain
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(956, 28)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'tsDocs
        '
        Me.tsDocs.BarName = "Documents"
        Me.tsDocs.DockCol = 0
        Me.tsDocs.DockRow = 0
        Me.tsDocs.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsDocs.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsAddFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsAddDocument), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsHide, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsDown)})
        Me.tsDocs.OptionsBar.AllowQuickCustomization = False
        Me.tsDocs.OptionsBar.DisableCustomization = True
        Me.tsDocs.OptionsBar.DrawDragBorder = False
        Me.tsDocs.OptionsBar.UseWholeRow = True
        Me.tsDocs.StandaloneBarDockControl = Me.tsDocsContainer
        Me.tsDocs.Text = "Documents"
        '
        'tsDocsAddFolder
        '
        Me.tsDocsAddFolder.Caption = "Add Folder"
        Me.tsDocsAddFolder.Id = 5
        Me.tsDocsAddFolder.ImageOptions.Image = CType(resources.GetObject("tsDocsAddFolder.ImageOptions.Image"), System.Drawing.Image)
        Me.tsDocsAddFolder.ImageOptions.LargeImage = CType(resources.GetObject("tsDocsAddFolder.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsDocsAddFolder.Name = "tsDocsAddFolder"
        '
        'tsDocsAddDocument
        '
        Me.tsDocsAddDocument.Caption = "Add Document"
        Me.tsDocsAddDocument.Id = 6
        Me.tsDocsAddDocument.ImageOptions.Image = CType(resources.GetObject("tsDocsAddDocument.ImageOptions.Image"), System.Drawing.Image)
        Me.tsDocsAddDocument.ImageOptions.LargeImage = CType(resources.GetObject("tsDocsAddDocument.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsDocsAddDocument.Name = "tsDocsAddDocument"
        '
        'tsDocsDelete
        '
        Me.tsDocsDelete.Caption = "Delete Item"
        Me.tsDocsDelete.Id = 7
        Me.tsDocsDelete.ImageOptions.Image = CType(resources.GetObject("tsDocsDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.tsDocsDelete.ImageOptions.LargeImage = CType(resources.GetObject("tsDocsDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsDocsDelete.Name = "tsDocsDelete"
        '
        'tsDocsHide
        '
        Me.tsDocsHide.Caption = "Hide Item"
        Me.tsDocsHide.Enabled = False
        Me.tsDocsHide.Id = 8
        Me.tsDocsHide.ImageOptions.Image = CType(resources.GetObject("tsDocsHide.ImageOptions.Image"), System.Drawing.Image)
        Me.tsDocsHide.ImageOptions.LargeImage = CType(resources.GetObject("tsDocsHide.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsDocsHide.Name = "tsDocsHide"
        '
        'tsDocsUp
        '
        Me.tsDocsUp.Caption = "Move Up"
        Me.tsDocsUp.Id = 3
        Me.tsDocsUp.ImageOptions.Image = CType(resources.GetObject("tsDocsUp.ImageOptions.Image"), System.Drawing.Image)
        Me.tsDocsUp.ImageOptions.LargeImage = CType(resources.GetObject("tsDocsUp.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsDocsUp.Name = "tsDocsUp"
        '
        'tsDocsDown
        '
        Me.tsDocsDown.Caption = "Move Down"
        Me.tsDocsDown.Id = 4
        Me.tsDocsDown.ImageOptions.Image = CType(resources.GetObject("tsDocsDown.ImageOptions.Image"), System.Drawing.Image)
        Me.tsDocsDown.ImageOptions.LargeImage = CType(resources.GetObject("tsDocsDown.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsDocsDown.Name = "tsDocsDown"
        '
        'tsFiles
        '
        Me.tsFiles.BarName = "Files"
        Me.tsFiles.DockCol = 0
        Me.tsFiles.DockRow = 0
        Me.tsFiles.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsFiles.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesView), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesAdd, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesRename), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesDown)})
        Me.tsFiles.OptionsBar.AllowQuickCustomization = False
        Me.tsFiles.OptionsBar.DisableCustomization = True
        Me.tsFiles.OptionsBar.DrawDragBorder = False
        Me.tsFiles.OptionsBar.UseWholeRow = True
        Me.tsFiles.StandaloneBarDockControl = Me.tsFilesContainer
        Me.tsFiles.Text = "Files"
        '
        'tsFilesView
        '
        Me.tsFilesView.Caption = "View Document"
        Me.tsFilesView.Id = 10
        Me.tsFilesView.ImageOptions.ImageUri.Uri = "Preview"
        Me.tsFilesView.Name = "tsFilesView"
        '
        'tsFilesAdd
        '
        Me.tsFilesAdd.Caption = "Add Document"
        Me.tsFilesAdd.Id = 9
        Me.tsFilesAdd.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsFilesAdd.Name = "tsFilesAdd"
        '
        'tsFilesRename
        '
        Me.tsFilesRename.Caption = "Rename Document"
        Me.tsFilesRename.Id = 11
        Me.tsFilesRename.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsFilesRename.Name = "tsFilesRename"
        '
        'tsFilesDelete
        '
        Me.tsFilesDelete.Caption = "Delete Document"
        Me.tsFilesDelete.Id = 12
        Me.tsFilesDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsFilesDelete.Name = "tsFilesDelete"
        '
        'tsFilesUp
        '
        Me.tsFilesUp.Caption = "Move Up"
        Me.tsFilesUp.Id = 13
        Me.tsFilesUp.ImageOptions.Image = CType(resources.GetObject("tsFilesUp.ImageOptions.Image"), System.Drawing.Image)
        Me.tsFilesUp.ImageOptions.LargeImage = CType(resources.GetObject("tsFilesUp.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsFilesUp.Name = "tsFilesUp"
        '
        'tsFilesDown
        '
        Me.tsFilesDown.Caption = "Move Down"
        Me.tsFilesDown.Id = 14
        Me.tsFilesDown.ImageOptions.Image = CType(resources.GetObject("tsFilesDown.ImageOptions.Image"), System.Drawing.Image)
        Me.tsFilesDown.ImageOptions.LargeImage = CType(resources.GetObject("tsFilesDown.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsFilesDown.Name = "tsFilesDown"
        '
        'tsFilesContainer
        '
        Me.tsFilesContainer.CausesValidation = False
        Me.tsFilesContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsFilesContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsFilesContainer.Manager = Me.barMain
        Me.tsFilesContainer.Name = "tsFilesContainer"
        Me.tsFilesContainer.Size = New System.Drawing.Size(717, 30)
        Me.tsFilesContainer.Text = "StandaloneBarDockControl2"
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Manager = Me.barMain
        Me.BarDockControl1.Size = New System.Drawing.Size(958, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 636)
        Me.BarDockControl2.Manager = Me.barMain
        Me.BarDockControl2.Size = New System.Drawing.Size(958, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Manager = Me.barMain
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 636)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(958, 0)
        Me.BarDockControl4.Manager = Me.barMain
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 636)
        '
        'gcDocs
        '
        Me.gcDocs.ContextMenuStrip = Me.cmnuFiles
        Me.gcDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcDocs.Location = New System.Drawing.Point(0, 30)
        Me.gcDocs.MainView = Me.gvDocs
        Me.gcDocs.Name = "gcDocs"
        Me.gcDocs.Size = New System.Drawing.Size(717, 477)
        Me.gcDocs.TabIndex = 7
        Me.gcDocs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDocs})
        '
        'gvDocs
        '
        Me.gvDocs.GridControl = Me.gcDocs
        Me.gvDocs.Name = "gvDocs"
        Me.gvDocs.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvDocs.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvDocs.OptionsBehavior.Editable = False
        Me.gvDocs.OptionsBehavior.ReadOnly = True
        Me.gvDocs.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvDocs.OptionsView.AnimationType = DevExpress.XtraGrid.Views.Base.GridAnimationType.AnimateAllContent
        Me.gvDocs.OptionsView.EnableAppearanceOddRow = True
        Me.gvDocs.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvDocs.OptionsView.ShowGroupPanel = False
        Me.gvDocs.OptionsView.ShowIndicator = False
        Me.gvDocs.RowHeight = 22
        '
        'tpLinks
        '
        Me.tpLinks.Appearance.Header.Options.UseTextOptions = True
        Me.tpLinks.Appearance.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tpLinks.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.tpLinks.Appearance.PageClient.Options.UseBackColor = True
        Me.tpLinks.BackgroundImage = Global.Caliber.My.Resources.Resources.bg_gold
        Me.tpLinks.Controls.Add(Me.SplitContainerControl2)
        Me.tpLinks.Controls.Add(Me.StatusStrip1)
        Me.tpLinks.Name = "tpLinks"
        Me.tpLinks.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLinks.Size = New System.Drawing.Size(956, 535)
        Me.tpLinks.Text = "Links"
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        '
        'SplitContainerControl2.Panel1
        '
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.tlLinks)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        '
        'SplitContainerControl2.Panel2
        '
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.gcLinks)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.Size = New System.Drawing.Size(950, 507)
        Me.SplitContainerControl2.SplitterPosition = 191
        Me.SplitContainerControl2.TabIndex = 4
        Me.SplitContainerControl2.Text = "SplitContainerControl2"
        '
        'tlLinks
        '
        Me.tlLinks.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colLinks})
        Me.tlLinks.ContextMenuStrip = Me.cmnuLinks
        Me.tlLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlLinks.Location = New System.Drawing.Point(0, 0)
        Me.tlLinks.Name = "tlLinks"
        Me.tlLinks.OptionsDragAndDrop.DragNodesMode = DevExpress.XtraTreeList.DragNodesMode.Single
        Me.tlLinks.OptionsMenu.EnableColumnMenu = False
        Me.tlLinks.OptionsMenu.ShowExpandCollapseItems = False
        Me.tlLinks.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tlLinks.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tlLinks.OptionsView.ShowColumns = False
        Me.tlLinks.OptionsView.ShowHorzLines = False
        Me.tlLinks.OptionsView.ShowIndicator = False
        Me.tlLinks.OptionsView.ShowVertLines = False
        Me.tlLinks.Size = New System.Drawing.Size(191, 507)
        Me.tlLinks.StateImageList = Me.ImageCollection1
        Me.tlLinks.TabIndex = 1
        '
        'colLinks
        '
        Me.colLinks.Caption = "Client Link Library"
        Me.colLinks.FieldName = "CategoryName"
        Me.colLinks.MinWidth = 34
        Me.colLinks.Name = "colLinks"
        Me.colLinks.OptionsColumn.AllowEdit = False
        Me.colLinks.OptionsColumn.AllowMove = False
        Me.colLinks.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.colLinks.OptionsColumn.AllowSort = False
        Me.colLinks.OptionsColumn.ReadOnly = True
        Me.colLinks.OptionsColumn.ShowInCustomizationForm = False
        Me.colLinks.OptionsColumn.ShowInExpressionEditor = False
        Me.colLinks.OptionsFilter.AllowAutoFilter = False
        Me.colLinks.OptionsFilter.AllowFilter = False
        Me.colLinks.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        Me.colLinks.UnboundType = DevExpress.XtraTreeList.Data.UnboundColumnType.Bound
        Me.colLinks.Visible = True
        Me.colLinks.VisibleIndex = 0
        '
        'gcLinks
        '
        Me.gcLinks.ContextMenuStrip = Me.cmnuURL
        Me.gcLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcLinks.Location = New System.Drawing.Point(0, 0)
        Me.gcLinks.MainView = Me.gvLinks
        Me.gcLinks.Name = "gcLinks"
        Me.gcLinks.Size = New System.Drawing.Size(749, 507)
        Me.gcLinks.TabIndex = 7
        Me.gcLinks.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvLinks})
        '
        'gvLinks
        '
        Me.gvLinks.GridControl = Me.gcLinks
        Me.gvLinks.Name = "gvLinks"
        Me.gvLinks.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvLinks.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvLinks.OptionsBehavior.Editable = False
        Me.gvLinks.OptionsBehavior.ReadOnly = True
        Me.gvLinks.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvLinks.OptionsView.EnableAppearanceOddRow = True
        Me.gvLinks.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvLinks.OptionsView.ShowGroupPanel = False
        Me.gvLinks.OptionsView.ShowIndicator = False
        Me.gvLinks.RowHeight = 22
        '
        'tpDirectoryListing
        '
        Me.tpDirectoryListing.Appearance.Header.Options.UseTextOptions = True
        Me.tpDirectoryListing.Appearance.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tpDirectoryListing.Controls.Add(Me.scDirectory)
        Me.tpDirectoryListing.Controls.Add(Me.StandaloneBarDockControl1)
        Me.tpDirectoryListing.Controls.Add(Me.barDockControlLeft)
        Me.tpDirectoryListing.Controls.Add(Me.barDockControlRight)
        Me.tpDirectoryListing.Controls.Add(Me.barDockControlTop)
        Me.tpDirectoryListing.Name = "tpDirectoryListing"
        Me.tpDirectoryListing.Size = New System.Drawing.Size(956, 535)
        Me.tpDirectoryListing.Text = "Directory Listing"
        '
        'scDirectory
        '
        Me.scDirectory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scDirectory.Location = New System.Drawing.Point(0, 28)
        Me.scDirectory.Name = "scDirectory"
        '
        'scDirectory.Panel1
        '
        Me.scDirectory.Panel1.AutoScroll = True
        Me.scDirectory.Panel1.Controls.Add(Me.pnlDLCC)
        Me.scDirectory.Panel1.Controls.Add(Me.chkDLCC)
        '
        'scDirectory.Panel2
        '
        Me.scDirectory.Panel2.AutoScroll = True
        Me.scDirectory.Panel2.Controls.Add(Me.pnlDLC)
        Me.scDirectory.Panel2.Controls.Add(Me.chkDLC)
        Me.scDirectory.Size = New System.Drawing.Size(956, 507)
        Me.scDirectory.SplitterDistance = 400
        Me.scDirectory.TabIndex = 5
        '
        'pnlDLCC
        '
        Me.pnlDLCC.Controls.Add(Me.chkDLCCOwnersCanView)
        Me.pnlDLCC.Controls.Add(Me.LabelControl1)
        Me.pnlDLCC.Controls.Add(Me.chkCWLayout)
        Me.pnlDLCC.Controls.Add(Me.cboDLContactGroups)
        Me.pnlDLCC.Controls.Add(Me.Label3)
        Me.pnlDLCC.Controls.Add(Me.cboCCOrderBy3)
        Me.pnlDLCC.Controls.Add(Me.lblCCOrderBy3)
        Me.pnlDLCC.Controls.Add(Me.cboCCOrderBy2)
        Me.pnlDLCC.Controls.Add(Me.lblCCOrderBy2)
        Me.pnlDLCC.Controls.Add(Me.cboCCOrderBy1)
        Me.pnlDLCC.Controls.Add(Me.Label13)
        Me.pnlDLCC.Controls.Add(Me.pCCDown)
        Me.pnlDLCC.Controls.Add(Me.pCCUp)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCDateRange)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCEnd)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCStart)
        Me.pnlDLCC.Controls.Add(Me.lstDLCCOrder)
        Me.pnlDLCC.Controls.Add(Me.Label6)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCPhoto)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCEmail)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCPhone)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCName)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCTitle)
        Me.pnlDLCC.Controls.Add(Me.pnlDLCCAddress)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCAddress)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCDesc3)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCDesc2)
        Me.pnlDLCC.Controls.Add(Me.chkDLCCDesc1)
        Me.pnlDLCC.Location = New System.Drawing.Point(3, 21)
        Me.pnlDLCC.Name = "pnlDLCC"
        Me.pnlDLCC.Size = New System.Drawing.Size(360, 480)
        Me.pnlDLCC.TabIndex = 2
        '
        'chkDLCCOwnersCanView
        '
        Me.chkDLCCOwnersCanView.AutoCheck = False
        Me.chkDLCCOwnersCanView.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCOwnersCanView.Location = New System.Drawing.Point(17, 26)
        Me.chkDLCCOwnersCanView.Name = "chkDLCCOwnersCanView"
        Me.chkDLCCOwnersCanView.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCOwnersCanView.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCOwnersCanView.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCOwnersCanView.Properties.AutoHeight = False
        Me.chkDLCCOwnersCanView.Properties.Caption = "Owners can view this CLIENT CONTACT directory in Owner area"
        Me.chkDLCCOwnersCanView.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCOwnersCanView.Size = New System.Drawing.Size(334, 19)
        Me.chkDLCCOwnersCanView.TabIndex = 47
        Me.chkDLCCOwnersCanView.Tag = ""
        Me.chkDLCCOwnersCanView.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCOwnersCanView.UseVisualStyleBackColor = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 20.0!)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(121, 196)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(13, 33)
        Me.LabelControl1.TabIndex = 46
        Me.LabelControl1.Text = "}"
        '
        'chkCWLayout
        '
        Me.chkCWLayout.AutoCheck = False
        Me.chkCWLayout.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCWLayout.Location = New System.Drawing.Point(116, 50)
        Me.chkCWLayout.Name = "chkCWLayout"
        Me.chkCWLayout.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCWLayout.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCWLayout.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCWLayout.Properties.AutoHeight = False
        Me.chkCWLayout.Properties.Caption = "Use profile card (Caliber Portal only)"
        Me.chkCWLayout.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCWLayout.Size = New System.Drawing.Size(193, 19)
        Me.chkCWLayout.TabIndex = 5
        Me.chkCWLayout.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCWLayout.UseVisualStyleBackColor = False
        '
        'cboDLContactGroups
        '
        Me.cboDLContactGroups.AutoCompleteCustomSource = resources.GetObject("cboDLContactGroups.AutoCompleteCustomSource")
        Me.cboDLContactGroups.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDLContactGroups.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboDLContactGroups.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboDLContactGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDLContactGroups.DropDownWidth = 0
        Me.cboDLContactGroups.DroppedDown = False
        Me.cboDLContactGroups.FormattingEnabled = False
        Me.cboDLContactGroups.Location = New System.Drawing.Point(131, 3)
        Me.cboDLContactGroups.MaxDropDownItems = 7
        Me.cboDLContactGroups.Name = "cboDLContactGroups"
        Me.cboDLContactGroups.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDLContactGroups.Size = New System.Drawing.Size(210, 20)
        Me.cboDLContactGroups.Sorted = False
        Me.cboDLContactGroups.TabIndex = 45
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 13)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Client Contact Group:"
        '
        'cboCCOrderBy3
        '
        Me.cboCCOrderBy3.AutoCompleteCustomSource = resources.GetObject("cboCCOrderBy3.AutoCompleteCustomSource")
        Me.cboCCOrderBy3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCCOrderBy3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCCOrderBy3.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCCOrderBy3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCCOrderBy3.DropDownWidth = 0
        Me.cboCCOrderBy3.DroppedDown = False
        Me.cboCCOrderBy3.FormattingEnabled = False
        Me.cboCCOrderBy3.Location = New System.Drawing.Point(207, 435)
        Me.cboCCOrderBy3.MaxDropDownItems = 7
        Me.cboCCOrderBy3.Name = "cboCCOrderBy3"
        Me.cboCCOrderBy3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCCOrderBy3.Size = New System.Drawing.Size(130, 20)
        Me.cboCCOrderBy3.Sorted = False
        Me.cboCCOrderBy3.TabIndex = 39
        Me.cboCCOrderBy3.Visible = False
        '
        'lblCCOrderBy3
        '
        Me.lblCCOrderBy3.AutoSize = True
        Me.lblCCOrderBy3.Location = New System.Drawing.Point(204, 419)
        Me.lblCCOrderBy3.Name = "lblCCOrderBy3"
        Me.lblCCOrderBy3.Size = New System.Drawing.Size(48, 13)
        Me.lblCCOrderBy3.TabIndex = 38
        Me.lblCCOrderBy3.Text = "then by:"
        Me.lblCCOrderBy3.Visible = False
        '
        'cboCCOrderBy2
        '
        Me.cboCCOrderBy2.AutoCompleteCustomSource = resources.GetObject("cboCCOrderBy2.AutoCompleteCustomSource")
        Me.cboCCOrderBy2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCCOrderBy2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCCOrderBy2.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCCOrderBy2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCCOrderBy2.DropDownWidth = 0
        Me.cboCCOrderBy2.DroppedDown = False
        Me.cboCCOrderBy2.FormattingEnabled = False
        Me.cboCCOrderBy2.Location = New System.Drawing.Point(207, 392)
        Me.cboCCOrderBy2.MaxDropDownItems = 7
        Me.cboCCOrderBy2.Name = "cboCCOrderBy2"
        Me.cboCCOrderBy2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCCOrderBy2.Size = New System.Drawing.Size(130, 20)
        Me.cboCCOrderBy2.Sorted = False
        Me.cboCCOrderBy2.TabIndex = 37
        Me.cboCCOrderBy2.Visible = False
        '
        'lblCCOrderBy2
        '
        Me.lblCCOrderBy2.AutoSize = True
        Me.lblCCOrderBy2.Location = New System.Drawing.Point(204, 376)
        Me.lblCCOrderBy2.Name = "lblCCOrderBy2"
        Me.lblCCOrderBy2.Size = New System.Drawing.Size(48, 13)
        Me.lblCCOrderBy2.TabIndex = 36
        Me.lblCCOrderBy2.Text = "then by:"
        Me.lblCCOrderBy2.Visible = False
    End Sub

End Class
