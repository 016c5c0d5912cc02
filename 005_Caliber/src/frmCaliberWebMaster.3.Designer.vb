Partial Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberWebMaster))
        Me.chkCCCompliance.Properties.AutoHeight = False
        Me.chkCCCompliance.Properties.Caption = "Compliance"
        Me.chkCCCompliance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCCompliance.Size = New System.Drawing.Size(80, 19)
        Me.chkCCCompliance.TabIndex = 2
        Me.chkCCCompliance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCCompliance.UseVisualStyleBackColor = False
        Me.chkCC.AutoCheck = False
        Me.chkCC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCC.Location = New System.Drawing.Point(17, 7)
        Me.chkCC.Name = "chkCC"
        Me.chkCC.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCC.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCC.Properties.AutoHeight = False
        Me.chkCC.Properties.Caption = "Allow Client Contacts (board members)"
        Me.chkCC.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCC.Size = New System.Drawing.Size(212, 19)
        Me.chkCC.TabIndex = 1
        Me.chkCC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCC.UseVisualStyleBackColor = False
        'chkAllowAddress
        '
        Me.chkAllowAddress.AutoCheck = False
        Me.chkAllowAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowAddress.Location = New System.Drawing.Point(33, 310)
        Me.chkAllowAddress.Name = "chkAllowAddress"
        Me.chkAllowAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllowAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.chkAllowAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAllowAddress.Properties.AutoHeight = False
        Me.chkAllowAddress.Properties.Caption = "Allow Unit Address to be Used to Create New Homeowner Accounts"
        Me.chkAllowAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowAddress.Size = New System.Drawing.Size(255, 35)
        Me.chkAllowAddress.TabIndex = 15
        Me.chkAllowAddress.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkAllowAddress.UseVisualStyleBackColor = False
        'tpPaymentOptions
        '
        Me.tpPaymentOptions.Appearance.Header.Options.UseTextOptions = True
        Me.tpPaymentOptions.Appearance.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tpPaymentOptions.AutoScroll = True
        Me.tpPaymentOptions.Controls.Add(Me.btnPropagateProviderSettings)
        Me.tpPaymentOptions.Controls.Add(Me.LabelControl2)
        Me.tpPaymentOptions.Controls.Add(Me.Panel3)
        Me.tpPaymentOptions.Controls.Add(Me.Label3)
        Me.tpPaymentOptions.Controls.Add(Me.pnlProviders)
        Me.tpPaymentOptions.Name = "tpPaymentOptions"
        Me.tpPaymentOptions.Size = New System.Drawing.Size(868, 529)
        Me.tpPaymentOptions.Text = "Online Payment Options"
        '
        'btnPropagateProviderSettings
        '
        Me.btnPropagateProviderSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPropagateProviderSettings.Location = New System.Drawing.Point(599, 95)
        Me.btnPropagateProviderSettings.Name = "btnPropagateProviderSettings"
        Me.btnPropagateProviderSettings.Size = New System.Drawing.Size(158, 23)
        Me.btnPropagateProviderSettings.TabIndex = 4
        Me.btnPropagateProviderSettings.Text = "Propagate Provider Settings"
        '
        'LabelControl2
        '
        Me.LabelControl2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.LabelControl2.Location = New System.Drawing.Point(605, 11)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Padding = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.LabelControl2.Size = New System.Drawing.Size(43, 17)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Options"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.rUseUnitAddress)
        Me.Panel3.Controls.Add(Me.rUseMailingAddress)
        Me.Panel3.Location = New System.Drawing.Point(599, 18)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(158, 71)
        Me.Panel3.TabIndex = 2
        '
        'rUseUnitAddress
        '
        Me.rUseUnitAddress.AutoSize = True
        Me.rUseUnitAddress.Location = New System.Drawing.Point(12, 38)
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
        Me.rUseMailingAddress.Location = New System.Drawing.Point(12, 15)
        Me.rUseMailingAddress.Name = "rUseMailingAddress"
        Me.rUseMailingAddress.Size = New System.Drawing.Size(129, 17)
        Me.rUseMailingAddress.TabIndex = 0
        Me.rUseMailingAddress.TabStop = True
        Me.rUseMailingAddress.Text = "Use MAILING address"
        Me.rUseMailingAddress.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.Label3.Location = New System.Drawing.Point(14, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.Label3.Size = New System.Drawing.Size(51, 17)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Providers"
        '
        'pnlProviders
        '
        Me.pnlProviders.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlProviders.Appearance.Options.UseBackColor = True
        Me.pnlProviders.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnlProviders.Location = New System.Drawing.Point(8, 18)
        Me.pnlProviders.Name = "pnlProviders"
        Me.pnlProviders.Size = New System.Drawing.Size(451, 119)
        Me.pnlProviders.TabIndex = 0
        '
        'tpDocuments
        '
        Me.tpDocuments.Appearance.Header.Options.UseTextOptions = True
        Me.tpDocuments.Appearance.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tpDocuments.Controls.Add(Me.SplitContainerControl1)
        Me.tpDocuments.Controls.Add(Me.Panel4)
        Me.tpDocuments.Controls.Add(Me.StatusStrip2)
        Me.tpDocuments.Name = "tpDocuments"
        Me.tpDocuments.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDocuments.Size = New System.Drawing.Size(868, 529)
        Me.tpDocuments.Text = "Global Documents"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(3, 29)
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
        Me.SplitContainerControl1.Size = New System.Drawing.Size(862, 475)
        Me.SplitContainerControl1.SplitterPosition = 211
        Me.SplitContainerControl1.TabIndex = 3
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'tlDocs
        '
        Me.tlDocs.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colDocs})
        Me.tlDocs.ContextMenuStrip = Me.cmnuDocs
        Me.tlDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlDocs.Location = New System.Drawing.Point(0, 32)
        Me.tlDocs.Name = "tlDocs"
        Me.tlDocs.OptionsMenu.ShowExpandCollapseItems = False
        Me.tlDocs.OptionsDragAndDrop.DragNodesMode = DevExpress.XtraTreeList.DragNodesMode.Single
        Me.tlDocs.OptionsMenu.EnableColumnMenu = False
        Me.tlDocs.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tlDocs.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tlDocs.OptionsView.ShowColumns = False
        Me.tlDocs.OptionsView.ShowHorzLines = False
        Me.tlDocs.OptionsView.ShowIndicator = False
        Me.tlDocs.OptionsView.ShowVertLines = False
        Me.tlDocs.Size = New System.Drawing.Size(211, 443)
        Me.tlDocs.StateImageList = Me.ImageCollection1
        Me.tlDocs.TabIndex = 1
        '
        'colDocs
        '
        Me.colDocs.Caption = "Master Document Library"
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
        Me.cmnuDocs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddLibraryToolStripMenuItem, Me.AddFolderToolStripMenuItem, Me.AddDocumentToolStripMenuItem, Me.ToolStripMenuItem1, Me.SwitchToolStripMenuItem, Me.ToolStripMenuItem2, Me.CopyToolStripMenuItem, Me.CutToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripMenuItem3, Me.RenameToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.SecurityToolStripMenuItem})
        Me.cmnuDocs.Name = "cmnuDocs"
        Me.cmnuDocs.Size = New System.Drawing.Size(156, 242)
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
        Me.tsDocsContainer.Size = New System.Drawing.Size(211, 32)
        Me.tsDocsContainer.Text = "StandaloneBarDockControl1"
        '
        'barMain
        '
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsDocs, Me.tsFiles, Me.tsDirectory})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsDocsContainer)
        Me.barMain.DockControls.Add(Me.tsFilesContainer)
        Me.barMain.DockControls.Add(Me.tsDirectoryContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsDocsAddFolder, Me.tsDocsAddDoc, Me.tsDocsDelete, Me.tsDocsUp, Me.tsDocsDown, Me.tsFilesView, Me.tsFilesAddDoc, Me.tsFilesRename, Me.tsFilesDelete, Me.tsFilesUp, Me.tsFilesDown, Me.btnDirectorySettings})
        Me.barMain.MaxItemId = 12
        '
        'tsDocs
        '
        Me.tsDocs.BarName = "Tools"
        Me.tsDocs.DockCol = 0
        Me.tsDocs.DockRow = 0
        Me.tsDocs.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsDocs.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsAddFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsAddDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsDown)})
        Me.tsDocs.OptionsBar.AllowQuickCustomization = False
        Me.tsDocs.OptionsBar.DisableCustomization = True
        Me.tsDocs.OptionsBar.DrawDragBorder = False
        Me.tsDocs.OptionsBar.UseWholeRow = True
        Me.tsDocs.StandaloneBarDockControl = Me.tsDocsContainer
        Me.tsDocs.Text = "Tools"
        '
        'tsDocsAddFolder
        '
        Me.tsDocsAddFolder.Caption = "Add Folder"
        Me.tsDocsAddFolder.Id = 0
        Me.tsDocsAddFolder.ImageOptions.Image = CType(resources.GetObject("tsDocsAddFolder.ImageOptions.Image"), System.Drawing.Image)
        Me.tsDocsAddFolder.ImageOptions.LargeImage = CType(resources.GetObject("tsDocsAddFolder.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsDocsAddFolder.Name = "tsDocsAddFolder"
        '
        'tsDocsAddDoc
        '
        Me.tsDocsAddDoc.Caption = "Add Document"
        Me.tsDocsAddDoc.Id = 1
        Me.tsDocsAddDoc.ImageOptions.Image = CType(resources.GetObject("tsDocsAddDoc.ImageOptions.Image"), System.Drawing.Image)
        Me.tsDocsAddDoc.ImageOptions.LargeImage = CType(resources.GetObject("tsDocsAddDoc.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsDocsAddDoc.Name = "tsDocsAddDoc"
        '
        'tsDocsDelete
        '
        Me.tsDocsDelete.Caption = "Delete Item"
        Me.tsDocsDelete.Id = 2
        Me.tsDocsDelete.ImageOptions.Image = CType(resources.GetObject("tsDocsDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.tsDocsDelete.ImageOptions.LargeImage = CType(resources.GetObject("tsDocsDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsDocsDelete.Name = "tsDocsDelete"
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
        Me.tsFiles.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesView), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesAddDoc, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesRename), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFilesDown)})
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
        Me.tsFilesView.Id = 5
        Me.tsFilesView.ImageOptions.ImageUri.Uri = "Preview"
        Me.tsFilesView.Name = "tsFilesView"
        '
        'tsFilesAddDoc
        '
        Me.tsFilesAddDoc.Caption = "Add Document"
        Me.tsFilesAddDoc.Id = 6
        Me.tsFilesAddDoc.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsFilesAddDoc.Name = "tsFilesAddDoc"
        '
        'tsFilesRename
        '
        Me.tsFilesRename.Caption = "Rename Document"
        Me.tsFilesRename.Id = 7
        Me.tsFilesRename.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsFilesRename.Name = "tsFilesRename"
        '
        'tsFilesDelete
        '
        Me.tsFilesDelete.Caption = "Delete Document"
        Me.tsFilesDelete.Id = 8
        Me.tsFilesDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsFilesDelete.Name = "tsFilesDelete"
        '
        'tsFilesUp
        '
        Me.tsFilesUp.Caption = "Move Up"
        Me.tsFilesUp.Id = 9
        Me.tsFilesUp.ImageOptions.Image = CType(resources.GetObject("tsFilesUp.ImageOptions.Image"), System.Drawing.Image)
        Me.tsFilesUp.ImageOptions.LargeImage = CType(resources.GetObject("tsFilesUp.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsFilesUp.Name = "tsFilesUp"
        '
        'tsFilesDown
        '
        Me.tsFilesDown.Caption = "Move Down"
        Me.tsFilesDown.Id = 10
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
        Me.tsFilesContainer.Size = New System.Drawing.Size(646, 30)
        Me.tsFilesContainer.Text = "StandaloneBarDockControl1"
        '
        'tsDirectory
        '
        Me.tsDirectory.BarName = "Directory"
        Me.tsDirectory.DockCol = 0
        Me.tsDirectory.DockRow = 0
        Me.tsDirectory.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsDirectory.FloatLocation = New System.Drawing.Point(2114, 144)
        Me.tsDirectory.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnDirectorySettings)})
        Me.tsDirectory.OptionsBar.AllowQuickCustomization = False
        Me.tsDirectory.OptionsBar.DrawBorder = False
        Me.tsDirectory.OptionsBar.DrawDragBorder = False
        Me.tsDirectory.OptionsBar.UseWholeRow = True
        Me.tsDirectory.StandaloneBarDockControl = Me.tsDirectoryContainer
        Me.tsDirectory.Text = "Custom 4"
        '
        'btnDirectorySettings
        '
        Me.btnDirectorySettings.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.btnDirectorySettings.Border = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btnDirectorySettings.Caption = "Edit Default Directory Opt-Out Settings"
        Me.btnDirectorySettings.Id = 11
        Me.btnDirectorySettings.Name = "btnDirectorySettings"
        '
        'tsDirectoryContainer
        '
        Me.tsDirectoryContainer.CausesValidation = False
        Me.tsDirectoryContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsDirectoryContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsDirectoryContainer.Manager = Me.barMain
        Me.tsDirectoryContainer.Name = "tsDirectoryContainer"
        Me.tsDirectoryContainer.Size = New System.Drawing.Size(864, 30)
        Me.tsDirectoryContainer.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.barMain
        Me.barDockControlTop.Size = New System.Drawing.Size(870, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 601)
        Me.barDockControlBottom.Manager = Me.barMain
        Me.barDockControlBottom.Size = New System.Drawing.Size(870, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.barMain
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 601)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(870, 0)
        Me.barDockControlRight.Manager = Me.barMain
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 601)
        '
        'gcDocs
        '
        Me.gcDocs.ContextMenuStrip = Me.cmnuFiles
        Me.gcDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcDocs.Location = New System.Drawing.Point(0, 30)
        Me.gcDocs.MainView = Me.gvDocs
        Me.gcDocs.Name = "gcDocs"
        Me.gcDocs.Size = New System.Drawing.Size(646, 445)
        Me.gcDocs.TabIndex = 7
        Me.gcDocs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDocs})
        '
        'cmnuFiles
        '
        Me.cmnuFiles.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewDocumentToolStripMenuItem, Me.ViewDocumentToolStripMenuItem, Me.EditNameToolStripMenuItem, Me.UploadReplacementFileToolStripMenuItem, Me.DeleteDocumentToolStripMenuItem, Me.CopyDocumentToolStripMenuItem, Me.ToolStripMenuItem4, Me.WebToolStripMenuItem, Me.ResaleToolStripMenuItem, Me.ToolStripMenuItem5, Me.MoveUpToolStripMenuItem1, Me.MoveDownToolStripMenuItem1})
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
        'CopyDocumentToolStripMenuItem
        '
        Me.CopyDocumentToolStripMenuItem.Name = "CopyDocumentToolStripMenuItem"
        Me.CopyDocumentToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.CopyDocumentToolStripMenuItem.Text = "Copy Document"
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
        'gvDocs
        '
        Me.gvDocs.GridControl = Me.gcDocs
        Me.gvDocs.Name = "gvDocs"
        Me.gvDocs.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvDocs.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvDocs.OptionsBehavior.Editable = False
        Me.gvDocs.OptionsBehavior.ReadOnly = True
        Me.gvDocs.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvDocs.OptionsView.EnableAppearanceOddRow = True
        Me.gvDocs.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvDocs.OptionsView.ShowGroupPanel = False
        Me.gvDocs.OptionsView.ShowIndicator = False
        Me.gvDocs.RowHeight = 22
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkAlphaOrder)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(862, 26)
        Me.Panel4.TabIndex = 2
        '
        'chkAlphaOrder
        '
        Me.chkAlphaOrder.AutoCheck = False
        Me.chkAlphaOrder.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAlphaOrder.Location = New System.Drawing.Point(7, 5)
        Me.chkAlphaOrder.Name = "chkAlphaOrder"
        Me.chkAlphaOrder.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAlphaOrder.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAlphaOrder.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAlphaOrder.Properties.AutoHeight = False
        Me.chkAlphaOrder.Properties.Caption = "Display catalogs/folders in alphabetical order"
        Me.chkAlphaOrder.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAlphaOrder.Size = New System.Drawing.Size(240, 19)
        Me.chkAlphaOrder.TabIndex = 0
        Me.chkAlphaOrder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAlphaOrder.UseVisualStyleBackColor = False
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbMain})
        Me.StatusStrip2.Location = New System.Drawing.Point(3, 504)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(862, 22)
        Me.StatusStrip2.SizingGrip = False
        Me.StatusStrip2.TabIndex = 1
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'sbMain
        '
        Me.sbMain.Name = "sbMain"
        Me.sbMain.Size = New System.Drawing.Size(13, 17)
        Me.sbMain.Text = "  "
        Me.sbMain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpLinks
        '
        Me.tpLinks.Appearance.Header.Options.UseTextOptions = True
        Me.tpLinks.Appearance.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tpLinks.Controls.Add(Me.SplitContainerControl2)
        Me.tpLinks.Controls.Add(Me.StatusStrip1)
        Me.tpLinks.Name = "tpLinks"
        Me.tpLinks.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLinks.Size = New System.Drawing.Size(868, 529)
        Me.tpLinks.Text = "Global Links"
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
        Me.SplitContainerControl2.Size = New System.Drawing.Size(862, 501)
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
        Me.tlLinks.Size = New System.Drawing.Size(191, 501)
        Me.tlLinks.StateImageList = Me.ImageCollection1
        Me.tlLinks.TabIndex = 1
        '
        'colLinks
        '
        Me.colLinks.Caption = "Master Link Library"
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
        'cmnuLinks
        '
        Me.cmnuLinks.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddLinkLibraryToolStripMenuItem, Me.AddLinkFolderToolStripMenuItem, Me.AddLinkToolStripMenuItem, Me.ToolStripSeparator1, Me.SwitchLinkToolStripMenuItem, Me.ToolStripSeparator2, Me.CopyLinkToolStripMenuItem, Me.CutLinkToolStripMenuItem, Me.PasteLinkToolStripMenuItem, Me.ToolStripSeparator3, Me.RenameLinkToolStripMenuItem, Me.DeleteLinkToolStripMenuItem, Me.SecurityLinkToolStripMenuItem})
        Me.cmnuLinks.Name = "cmnuDocs"
        Me.cmnuLinks.Size = New System.Drawing.Size(136, 242)
        '
        'AddLinkLibraryToolStripMenuItem
        '
        Me.AddLinkLibraryToolStripMenuItem.Name = "AddLinkLibraryToolStripMenuItem"
        Me.AddLinkLibraryToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.AddLinkLibraryToolStripMenuItem.Text = "Add Library"
        '
        'AddLinkFolderToolStripMenuItem
        '
        Me.AddLinkFolderToolStripMenuItem.Name = "AddLinkFolderToolStripMenuItem"
        Me.AddLinkFolderToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.AddLinkFolderToolStripMenuItem.Text = "Add Folder"
        '
        'AddLinkToolStripMenuItem
        '
        Me.AddLinkToolStripMenuItem.Name = "AddLinkToolStripMenuItem"
        Me.AddLinkToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.AddLinkToolStripMenuItem.Text = "Add Link"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(132, 6)
        '
        'SwitchLinkToolStripMenuItem
        '
        Me.SwitchLinkToolStripMenuItem.Name = "SwitchLinkToolStripMenuItem"
        Me.SwitchLinkToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.SwitchLinkToolStripMenuItem.Text = "Switch"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(132, 6)
        '
        'CopyLinkToolStripMenuItem
        '
        Me.CopyLinkToolStripMenuItem.Name = "CopyLinkToolStripMenuItem"
        Me.CopyLinkToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.CopyLinkToolStripMenuItem.Text = "Copy"
        '
        'CutLinkToolStripMenuItem
        '
        Me.CutLinkToolStripMenuItem.Name = "CutLinkToolStripMenuItem"
        Me.CutLinkToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.CutLinkToolStripMenuItem.Text = "Cut"
        '
        'PasteLinkToolStripMenuItem
        '
        Me.PasteLinkToolStripMenuItem.Name = "PasteLinkToolStripMenuItem"
        Me.PasteLinkToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.PasteLinkToolStripMenuItem.Text = "Paste"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(132, 6)
        '
        'RenameLinkToolStripMenuItem
        '
        Me.RenameLinkToolStripMenuItem.Name = "RenameLinkToolStripMenuItem"
        Me.RenameLinkToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.RenameLinkToolStripMenuItem.Text = "Rename"
        '
        'DeleteLinkToolStripMenuItem
        '
        Me.DeleteLinkToolStripMenuItem.Name = "DeleteLinkToolStripMenuItem"
        Me.DeleteLinkToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.DeleteLinkToolStripMenuItem.Text = "Delete"
        '
        'SecurityLinkToolStripMenuItem
        '
        Me.SecurityLinkToolStripMenuItem.Name = "SecurityLinkToolStripMenuItem"
        Me.SecurityLinkToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.SecurityLinkToolStripMenuItem.Text = "Security"
        '
        'gcLinks
        '
        Me.gcLinks.ContextMenuStrip = Me.cmnuURL
        Me.gcLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcLinks.Location = New System.Drawing.Point(0, 0)
        Me.gcLinks.MainView = Me.gvLinks
        Me.gcLinks.Name = "gcLinks"
        Me.gcLinks.Size = New System.Drawing.Size(666, 501)
        Me.gcLinks.TabIndex = 7
        Me.gcLinks.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvLinks})
        '
        'cmnuURL
        '
        Me.cmnuURL.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewLinkToolStripMenuItem, Me.ViewLinkToolStripMenuItem, Me.EditLinkToolStripMenuItem, Me.DeleteLink, Me.ToolStripSeparator4, Me.MoveURLUpToolStripMenuItem, Me.MoveURLDownToolStripMenuItem})
        Me.cmnuURL.Name = "cmnuFiles"
        Me.cmnuURL.Size = New System.Drawing.Size(149, 142)
        '
        'AddNewLinkToolStripMenuItem
        '
        Me.AddNewLinkToolStripMenuItem.Name = "AddNewLinkToolStripMenuItem"
        Me.AddNewLinkToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.AddNewLinkToolStripMenuItem.Text = "Add New Link"
        '
        'ViewLinkToolStripMenuItem
        '
        Me.ViewLinkToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ViewLinkToolStripMenuItem.Name = "ViewLinkToolStripMenuItem"
        Me.ViewLinkToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.ViewLinkToolStripMenuItem.Text = "View Link"
        '
        'EditLinkToolStripMenuItem
        '
        Me.EditLinkToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.EditLinkToolStripMenuItem.Name = "EditLinkToolStripMenuItem"
        Me.EditLinkToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.EditLinkToolStripMenuItem.Text = "Edit Link"
        '
        'DeleteLink
        '
        Me.DeleteLink.Name = "DeleteLink"
        Me.DeleteLink.Size = New System.Drawing.Size(148, 22)
        Me.DeleteLink.Text = "Delete Link"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(145, 6)
        '
        'MoveURLUpToolStripMenuItem
        '
        Me.MoveURLUpToolStripMenuItem.Name = "MoveURLUpToolStripMenuItem"
        Me.MoveURLUpToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.MoveURLUpToolStripMenuItem.Text = "Move Up"
        '
        'MoveURLDownToolStripMenuItem
        '
        Me.MoveURLDownToolStripMenuItem.Name = "MoveURLDownToolStripMenuItem"
        Me.MoveURLDownToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.MoveURLDownToolStripMenuItem.Text = "Move Down"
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
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbLinkMain})
        Me.StatusStrip1.Location = New System.Drawing.Point(3, 504)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(862, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'sbLinkMain
        '
        Me.sbLinkMain.Name = "sbLinkMain"
        Me.sbLinkMain.Size = New System.Drawing.Size(13, 17)
        Me.sbLinkMain.Text = "  "
        Me.sbLinkMain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpDirectoryListing
        '
        Me.tpDirectoryListing.Appearance.Header.Options.UseTextOptions = True
        Me.tpDirectoryListing.Appearance.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tpDirectoryListing.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.tpDirectoryListing.Appearance.PageClient.Options.UseBackColor = True
        Me.tpDirectoryListing.Controls.Add(Me.SplitContainer3)
        Me.tpDirectoryListing.Controls.Add(Me.tsDirectoryContainer)
        Me.tpDirectoryListing.Name = "tpDirectoryListing"
        Me.tpDirectoryListing.Size = New System.Drawing.Size(864, 529)
        Me.tpDirectoryListing.Text = "Directory Listing"
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 30)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.AutoScroll = True
        Me.SplitContainer3.Panel1.Controls.Add(Me.pnlDLCC)
        Me.SplitContainer3.Panel1.Controls.Add(Me.chkDLCC)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.AutoScroll = True
        Me.SplitContainer3.Panel2.Controls.Add(Me.pnlDLC)
        Me.SplitContainer3.Panel2.Controls.Add(Me.chkDLC)
        Me.SplitContainer3.Size = New System.Drawing.Size(864, 499)
        Me.SplitContainer3.SplitterDistance = 362
        Me.SplitContainer3.TabIndex = 4
        '
        'pnlDLCC
        '
        Me.pnlDLCC.Controls.Add(Me.chkDLCCOwnersCanView)
        Me.pnlDLCC.Controls.Add(Me.LabelControl1)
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
        Me.pnlDLCC.Size = New System.Drawing.Size(351, 475)
        Me.pnlDLCC.TabIndex = 2
        '
        'chkDLCCOwnersCanView
        '
        Me.chkDLCCOwnersCanView.AutoCheck = False
        Me.chkDLCCOwnersCanView.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCOwnersCanView.Location = New System.Drawing.Point(16, 5)
        Me.chkDLCCOwnersCanView.Name = "chkDLCCOwnersCanView"
        Me.chkDLCCOwnersCanView.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCOwnersCanView.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCOwnersCanView.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCCOwnersCanView.Properties.AutoHeight = False
        Me.chkDLCCOwnersCanView.Properties.Caption = "Contacts can view this Client Contact directory"
        Me.chkDLCCOwnersCanView.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCOwnersCanView.Size = New System.Drawing.Size(276, 19)
        Me.chkDLCCOwnersCanView.TabIndex = 45
        Me.chkDLCCOwnersCanView.Tag = ""
        Me.chkDLCCOwnersCanView.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCOwnersCanView.UseVisualStyleBackColor = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 20.0!)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(119, 175)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(13, 33)
        Me.LabelControl1.TabIndex = 44
        Me.LabelControl1.Text = "}"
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
        Me.cboCCOrderBy3.Location = New System.Drawing.Point(206, 424)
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
        Me.lblCCOrderBy3.Location = New System.Drawing.Point(203, 408)
        Me.lblCCOrderBy3.Name = "lblCCOrderBy3"
        Me.lblCCOrderBy3.Size = New System.Drawing.Size(41, 13)
        Me.lblCCOrderBy3.TabIndex = 38
        Me.lblCCOrderBy3.Text = "then by:"
        Me.lblCCOrderBy3.Visible = False
        '
        'cboCCOrderBy2
        '
        Me.cboCCOrderBy2.AutoCompleteCustomSource = resources.GetObject("cboCCOrderBy2.AutoCompleteCustomSource")
        Me.cboCCOrderBy2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    End Sub

End Class
