Partial Class frmRunStatements
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRunStatements))
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnRun = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.pd = New System.Windows.Forms.PrintDialog()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiExpandAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiCollapseAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiCheckUncheck = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.cmbBanks = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rdoPDF = New ControlsLib.BMRadioButton()
        Me.rdoOutput = New ControlsLib.BMRadioButton()
        Me.fb = New System.Windows.Forms.FolderBrowserDialog()
        Me.chkBatch = New ControlsLib.TGCheckBox()
        Me.chkOnlyInclude = New ControlsLib.TGCheckBox()
        Me.txtMin = New ControlsLib.DecimalTextBox()
        Me.txtMax = New ControlsLib.DecimalTextBox()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.chkIgnoreHold = New ControlsLib.TGCheckBox()
        Me.chkHardCopies = New ControlsLib.TGCheckBox()
        Me.chkForcePDF = New ControlsLib.TGCheckBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkSaveStatement = New ControlsLib.TGCheckBox()
        Me.chkZero = New ControlsLib.TGCheckBox()
        Me.rdoAutomatedOutput = New ControlsLib.BMRadioButton()
        Me.ttMain = New DevExpress.Utils.ToolTipController(Me.components)
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.chkChooseOwners = New ControlsLib.TGCheckBox()
        Me.cmbIncludeOwners = New ControlsLib.BMComboBox()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBatch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnlyInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnlyInclude.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIgnoreHold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIgnoreHold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHardCopies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHardCopies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkForcePDF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkForcePDF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveStatement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveStatement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkZero, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkZero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChooseOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChooseOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIncludeOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIncludeOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.Location = New System.Drawing.Point(0, 30)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(635, 288)
        Me.tvMain.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Select Bank:"
        '
        'btnRun
        '
        Me.btnRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRun.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRun.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRun.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRun.ImageKey = ""
        Me.btnRun.ImageOptions.ImageIndex = 3
        Me.btnRun.ImageOptions.ImageList = Me.ImageList1
        Me.btnRun.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnRun.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnRun.Location = New System.Drawing.Point(493, 560)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(74, 27)
        Me.btnRun.TabIndex = 19
        Me.btnRun.Text = " Run"
        Me.btnRun.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRun.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRun.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRun.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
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
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(573, 560)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pd
        '
        Me.pd.UseEXDialog = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.tvMain)
        Me.Panel1.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Panel1.Controls.Add(Me.barDockControlLeft)
        Me.Panel1.Controls.Add(Me.barDockControlRight)
        Me.Panel1.Controls.Add(Me.barDockControlTop)
        Me.Panel1.Controls.Add(Me.BarDockControl3)
        Me.Panel1.Controls.Add(Me.BarDockControl4)
        Me.Panel1.Controls.Add(Me.BarDockControl1)
        Me.Panel1.Location = New System.Drawing.Point(12, 88)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(635, 318)
        Me.Panel1.TabIndex = 29
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(635, 30)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.BarDockControl5)
        Me.BarManager1.DockControls.Add(Me.BarDockControl6)
        Me.BarManager1.DockControls.Add(Me.BarDockControl7)
        Me.BarManager1.DockControls.Add(Me.BarDockControl8)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiExpandAll, Me.bbiCollapseAll, Me.bbiCheckUncheck})
        Me.BarManager1.MaxItemId = 4
        '
        'Bar1
        '
        Me.Bar1.BarName = "toolbar"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiExpandAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiCheckUncheck, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "toolbar"
        '
        'bbiExpandAll
        '
        Me.bbiExpandAll.Caption = "Expand All"
        Me.bbiExpandAll.Id = 0
        Me.bbiExpandAll.ImageOptions.Image = CType(resources.GetObject("bbiExpandAll.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiExpandAll.ImageOptions.LargeImage = CType(resources.GetObject("bbiExpandAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiExpandAll.Name = "bbiExpandAll"
        '
        'bbiCollapseAll
        '
        Me.bbiCollapseAll.Caption = "Collapse All"
        Me.bbiCollapseAll.Id = 1
        Me.bbiCollapseAll.ImageOptions.Image = CType(resources.GetObject("bbiCollapseAll.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiCollapseAll.ImageOptions.LargeImage = CType(resources.GetObject("bbiCollapseAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiCollapseAll.Name = "bbiCollapseAll"
        '
        'bbiCheckUncheck
        '
        Me.bbiCheckUncheck.Caption = "Check All"
        Me.bbiCheckUncheck.Id = 2
        Me.bbiCheckUncheck.ImageOptions.Image = CType(resources.GetObject("bbiCheckUncheck.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiCheckUncheck.ImageOptions.LargeImage = CType(resources.GetObject("bbiCheckUncheck.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiCheckUncheck.Name = "bbiCheckUncheck"
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl5.Manager = Me.BarManager1
        Me.BarDockControl5.Size = New System.Drawing.Size(659, 0)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 591)
        Me.BarDockControl6.Manager = Me.BarManager1
        Me.BarDockControl6.Size = New System.Drawing.Size(659, 0)
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl7.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl7.Manager = Me.BarManager1
        Me.BarDockControl7.Size = New System.Drawing.Size(0, 591)
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl8.Location = New System.Drawing.Point(659, 0)
        Me.BarDockControl8.Manager = Me.BarManager1
        Me.BarDockControl8.Size = New System.Drawing.Size(0, 591)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Nothing
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 318)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(635, 0)
        Me.barDockControlRight.Manager = Nothing
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 318)
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Nothing
        Me.barDockControlTop.Size = New System.Drawing.Size(635, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Manager = Nothing
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 318)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(635, 0)
        Me.BarDockControl4.Manager = Nothing
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 318)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Manager = Nothing
        Me.BarDockControl1.Size = New System.Drawing.Size(635, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, -28)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(636, 31)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 3)
        Me.BarDockControl2.Manager = Nothing
        Me.BarDockControl2.Size = New System.Drawing.Size(636, 29)
        '
        'cmbBanks
        '
        Me.cmbBanks.AutoCompleteCustomSource = resources.GetObject("cmbBanks.AutoCompleteCustomSource")
        Me.cmbBanks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbBanks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbBanks.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbBanks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBanks.DropDownWidth = 0
        Me.cmbBanks.DroppedDown = False
        Me.cmbBanks.FormattingEnabled = False
        Me.cmbBanks.Location = New System.Drawing.Point(11, 21)
        Me.cmbBanks.MaxDropDownItems = 7
        Me.cmbBanks.Name = "cmbBanks"
        Me.cmbBanks.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBanks.Size = New System.Drawing.Size(287, 20)
        Me.cmbBanks.Sorted = False
        Me.cmbBanks.TabIndex = 30
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(9, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(134, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Select one or more clients:"
        '
        'rdoPDF
        '
        Me.rdoPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoPDF.AutoSize = True
        Me.rdoPDF.Checked = True
        Me.rdoPDF.Location = New System.Drawing.Point(386, 13)
        Me.rdoPDF.Name = "rdoPDF"
        Me.rdoPDF.Size = New System.Drawing.Size(195, 17)
        Me.rdoPDF.TabIndex = 32
        Me.rdoPDF.TabStop = True
        Me.rdoPDF.Text = "Print statements as .pdf document."
        Me.rdoPDF.UseVisualStyleBackColor = False
        '
        'rdoOutput
        '
        Me.rdoOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoOutput.AutoSize = True
        Me.rdoOutput.Location = New System.Drawing.Point(386, 36)
        Me.rdoOutput.Name = "rdoOutput"
        Me.rdoOutput.Size = New System.Drawing.Size(259, 17)
        Me.rdoOutput.TabIndex = 33
        Me.rdoOutput.Text = "Output file for manual 3rd-Party Printing vendor."
        Me.ttMain.SetTitle(Me.rdoOutput, "Output file for manual 3rd-Party Printing vendor.")
        Me.ttMain.SetToolTipIconType(Me.rdoOutput, DevExpress.Utils.ToolTipIconType.Information)
        Me.rdoOutput.UseVisualStyleBackColor = False
        '
        'chkBatch
        '
        Me.chkBatch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBatch.AutoCheck = False
        Me.chkBatch.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBatch.Location = New System.Drawing.Point(371, 527)
        Me.chkBatch.Name = "chkBatch"
        Me.chkBatch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBatch.Properties.Appearance.Options.UseBackColor = True
        Me.chkBatch.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBatch.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBatch.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkBatch.Properties.AutoHeight = False
        Me.chkBatch.Properties.Caption = "Batch Statements"
        Me.chkBatch.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBatch.Size = New System.Drawing.Size(112, 19)
        Me.chkBatch.TabIndex = 34
        Me.chkBatch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBatch.ToolTip = "This feature can be used to break statement files " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "into units of 100. This should only be used if you " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "are experiencing out of memory issues while running " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the statem" & _
    "ent process."
        Me.chkBatch.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.chkBatch.ToolTipTitle = "Batch Statements"
        Me.chkBatch.UseVisualStyleBackColor = False
        '
        'chkOnlyInclude
        '
        Me.chkOnlyInclude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkOnlyInclude.AutoCheck = False
        Me.chkOnlyInclude.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOnlyInclude.Location = New System.Drawing.Point(12, 478)
        Me.chkOnlyInclude.Name = "chkOnlyInclude"
        Me.chkOnlyInclude.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOnlyInclude.Properties.Appearance.Options.UseBackColor = True
        Me.chkOnlyInclude.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOnlyInclude.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOnlyInclude.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOnlyInclude.Properties.AutoHeight = False
        Me.chkOnlyInclude.Properties.Caption = "Only generate statements with a balance between:"
        Me.chkOnlyInclude.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOnlyInclude.Size = New System.Drawing.Size(287, 19)
        Me.chkOnlyInclude.TabIndex = 35
        Me.chkOnlyInclude.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOnlyInclude.UseVisualStyleBackColor = False
        '
        'txtMin
        '
        Me.txtMin.AcceptsReturn = False
        Me.txtMin.AllowNegative = False
        Me.txtMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtMin.AutoCompleteCustomSource = Nothing
        Me.txtMin.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMin.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMin.Enabled = False
        Me.txtMin.Location = New System.Drawing.Point(43, 501)
        Me.txtMin.MaximumDecimalPlaces = 2
        Me.txtMin.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMin.Name = "txtMin"
        Me.txtMin.PasswordChar = ""
        Me.txtMin.ShortCutsEnabled = False
        Me.txtMin.Size = New System.Drawing.Size(100, 20)
        Me.txtMin.TabIndex = 36
        Me.txtMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMax
        '
        Me.txtMax.AcceptsReturn = False
        Me.txtMax.AllowNegative = False
        Me.txtMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtMax.AutoCompleteCustomSource = Nothing
        Me.txtMax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMax.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMax.Enabled = False
        Me.txtMax.Location = New System.Drawing.Point(165, 501)
        Me.txtMax.MaximumDecimalPlaces = 2
        Me.txtMax.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMax.Name = "txtMax"
        Me.txtMax.PasswordChar = ""
        Me.txtMax.ShortCutsEnabled = False
        Me.txtMax.Size = New System.Drawing.Size(100, 20)
        Me.txtMax.TabIndex = 37
        Me.txtMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTo
        '
        Me.lblTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTo.AutoSize = True
        Me.lblTo.BackColor = System.Drawing.Color.Transparent
        Me.lblTo.Location = New System.Drawing.Point(145, 504)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(17, 13)
        Me.lblTo.TabIndex = 38
        Me.lblTo.Text = "to"
        '
        'chkIgnoreHold
        '
        Me.chkIgnoreHold.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIgnoreHold.AutoCheck = False
        Me.chkIgnoreHold.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIgnoreHold.Location = New System.Drawing.Point(371, 471)
        Me.chkIgnoreHold.Name = "chkIgnoreHold"
        Me.chkIgnoreHold.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoreHold.Properties.Appearance.Options.UseBackColor = True
        Me.chkIgnoreHold.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIgnoreHold.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIgnoreHold.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIgnoreHold.Properties.AutoHeight = False
        Me.chkIgnoreHold.Properties.Caption = "Ignore 'Statement Hold' from delinquency processes for this run."
        Me.chkIgnoreHold.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIgnoreHold.Size = New System.Drawing.Size(235, 40)
        Me.chkIgnoreHold.TabIndex = 40
        Me.chkIgnoreHold.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIgnoreHold.UseVisualStyleBackColor = False
        '
        'chkHardCopies
        '
        Me.chkHardCopies.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkHardCopies.AutoCheck = False
        Me.chkHardCopies.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHardCopies.Location = New System.Drawing.Point(371, 415)
        Me.chkHardCopies.Name = "chkHardCopies"
        Me.chkHardCopies.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkHardCopies.Properties.Appearance.Options.UseBackColor = True
        Me.chkHardCopies.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHardCopies.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHardCopies.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkHardCopies.Properties.AutoHeight = False
        Me.chkHardCopies.Properties.Caption = "Print Hard Copies for All (ignore mail matrix)"
        Me.chkHardCopies.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHardCopies.Size = New System.Drawing.Size(251, 19)
        Me.chkHardCopies.TabIndex = 41
        Me.chkHardCopies.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHardCopies.ToolTip = "Selecting this option will override all other " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "settings at the client level and output a PDF file."
        Me.chkHardCopies.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.chkHardCopies.ToolTipTitle = "Print Hard Copies for All (ignore mail matrix)"
        Me.chkHardCopies.UseVisualStyleBackColor = False
        '
        'chkForcePDF
        '
        Me.chkForcePDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkForcePDF.AutoCheck = False
        Me.chkForcePDF.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkForcePDF.Location = New System.Drawing.Point(371, 436)
        Me.chkForcePDF.Name = "chkForcePDF"
        Me.chkForcePDF.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkForcePDF.Properties.Appearance.Options.UseBackColor = True
        Me.chkForcePDF.Properties.Appearance.Options.UseTextOptions = True
        Me.chkForcePDF.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkForcePDF.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkForcePDF.Properties.AutoHeight = False
        Me.chkForcePDF.Properties.Caption = "Output PDF's (override client output settings)"
        Me.chkForcePDF.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkForcePDF.Size = New System.Drawing.Size(260, 19)
        Me.chkForcePDF.TabIndex = 42
        Me.chkForcePDF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkForcePDF.ToolTip = "Selecting this option will prevent the emailing of " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in-house statement outputs, and instead output " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the statem" & _
    "ent to a PDF file."
        Me.chkForcePDF.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.chkForcePDF.ToolTipTitle = "Output PDF's (override client output settings)"
        Me.chkForcePDF.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'chkSaveStatement
        '
        Me.chkSaveStatement.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSaveStatement.AutoCheck = False
        Me.chkSaveStatement.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveStatement.EditValue = True
        Me.chkSaveStatement.Location = New System.Drawing.Point(11, 565)
        Me.chkSaveStatement.Name = "chkSaveStatement"
        Me.chkSaveStatement.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSaveStatement.Properties.Appearance.Options.UseBackColor = True
        Me.chkSaveStatement.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSaveStatement.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSaveStatement.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSaveStatement.Properties.AutoHeight = False
        Me.chkSaveStatement.Properties.Caption = "Save copy of statement to Owner record."
        Me.chkSaveStatement.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSaveStatement.Size = New System.Drawing.Size(235, 19)
        Me.chkSaveStatement.TabIndex = 75
        Me.chkSaveStatement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveStatement.UseVisualStyleBackColor = False
        '
        'chkZero
        '
        Me.chkZero.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkZero.AutoCheck = False
        Me.chkZero.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkZero.Enabled = False
        Me.chkZero.Location = New System.Drawing.Point(43, 527)
        Me.chkZero.Name = "chkZero"
        Me.chkZero.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkZero.Properties.Appearance.Options.UseBackColor = True
        Me.chkZero.Properties.Appearance.Options.UseTextOptions = True
        Me.chkZero.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkZero.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkZero.Properties.AutoHeight = False
        Me.chkZero.Properties.Caption = "Include zero balances"
        Me.chkZero.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkZero.Size = New System.Drawing.Size(137, 19)
        Me.chkZero.TabIndex = 76
        Me.chkZero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkZero.UseVisualStyleBackColor = False
        '
        'rdoAutomatedOutput
        '
        Me.rdoAutomatedOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoAutomatedOutput.AutoSize = True
        Me.rdoAutomatedOutput.Location = New System.Drawing.Point(386, 59)
        Me.rdoAutomatedOutput.Name = "rdoAutomatedOutput"
        Me.rdoAutomatedOutput.Size = New System.Drawing.Size(230, 17)
        Me.rdoAutomatedOutput.TabIndex = 81
        Me.rdoAutomatedOutput.Text = "Use automated 3rd-Party Printing process."
        Me.ttMain.SetTitle(Me.rdoAutomatedOutput, "Use automated 3rd-Party Printing process.")
        Me.ttMain.SetToolTipIconType(Me.rdoAutomatedOutput, DevExpress.Utils.ToolTipIconType.Information)
        Me.rdoAutomatedOutput.UseVisualStyleBackColor = False
        '
        'ttMain
        '
        Me.ttMain.AllowHtmlText = True
        Me.ttMain.Appearance.Options.UseTextOptions = True
        Me.ttMain.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = My.Resources.Resources.help
        Me.pbHelp.Location = New System.Drawing.Point(636, 13)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 131
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        '
        'chkChooseOwners
        '
        Me.chkChooseOwners.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkChooseOwners.AutoCheck = False
        Me.chkChooseOwners.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkChooseOwners.Location = New System.Drawing.Point(12, 438)
        Me.chkChooseOwners.Name = "chkChooseOwners"
        Me.chkChooseOwners.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkChooseOwners.Properties.Appearance.Options.UseBackColor = True
        Me.chkChooseOwners.Properties.Appearance.Options.UseTextOptions = True
        Me.chkChooseOwners.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkChooseOwners.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkChooseOwners.Properties.AutoHeight = False
        Me.chkChooseOwners.Properties.Caption = "Choose Specific Owners"
        Me.chkChooseOwners.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkChooseOwners.Size = New System.Drawing.Size(168, 19)
        Me.chkChooseOwners.TabIndex = 137
        Me.chkChooseOwners.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkChooseOwners.ToolTip = "Enables the ability to select specific recipients " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from each client selected above."
        Me.chkChooseOwners.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.chkChooseOwners.ToolTipTitle = "Choose Specific Owners"
        Me.chkChooseOwners.UseVisualStyleBackColor = False
        '
        'cmbIncludeOwners
        '
        Me.cmbIncludeOwners.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbIncludeOwners.AutoCompleteCustomSource = resources.GetObject("cmbIncludeOwners.AutoCompleteCustomSource")
        Me.cmbIncludeOwners.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbIncludeOwners.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbIncludeOwners.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbIncludeOwners.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbIncludeOwners.DropDownWidth = 0
        Me.cmbIncludeOwners.DroppedDown = False
        Me.cmbIncludeOwners.EditValue = "Include only current owners"
        Me.cmbIncludeOwners.FormattingEnabled = False
        Me.cmbIncludeOwners.Location = New System.Drawing.Point(11, 412)
        Me.cmbIncludeOwners.MaxDropDownItems = 10
        Me.cmbIncludeOwners.MenuManager = Me.BarManager1
        Me.cmbIncludeOwners.Name = "cmbIncludeOwners"
        Me.cmbIncludeOwners.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmbIncludeOwners.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbIncludeOwners.Properties.DropDownRows = 10
        Me.cmbIncludeOwners.Properties.Items.AddRange(New Object() {"Include only current owners", "Include only prior owners", "Include current and prior owners"})
        Me.cmbIncludeOwners.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbIncludeOwners.Size = New System.Drawing.Size(254, 20)
        Me.cmbIncludeOwners.Sorted = False
        Me.cmbIncludeOwners.TabIndex = 136
        '
        'frmRunStatements
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(659, 591)
        Me.Controls.Add(Me.cmbIncludeOwners)
        Me.Controls.Add(Me.chkChooseOwners)
        Me.Controls.Add(Me.pbHelp)
        Me.Controls.Add(Me.rdoAutomatedOutput)
        Me.Controls.Add(Me.chkZero)
        Me.Controls.Add(Me.chkSaveStatement)
        Me.Controls.Add(Me.chkForcePDF)
        Me.Controls.Add(Me.chkHardCopies)
        Me.Controls.Add(Me.chkIgnoreHold)
        Me.Controls.Add(Me.txtMax)
        Me.Controls.Add(Me.txtMin)
        Me.Controls.Add(Me.chkOnlyInclude)
        Me.Controls.Add(Me.chkBatch)
        Me.Controls.Add(Me.rdoOutput)
        Me.Controls.Add(Me.rdoPDF)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbBanks)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.BarDockControl7)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Controls.Add(Me.BarDockControl6)
        Me.Controls.Add(Me.BarDockControl5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 450)
        Me.Name = "frmRunStatements"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create Statements"
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBatch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnlyInclude.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnlyInclude, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIgnoreHold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIgnoreHold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHardCopies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHardCopies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkForcePDF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkForcePDF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveStatement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveStatement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkZero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkZero, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChooseOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChooseOwners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIncludeOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIncludeOwners, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
