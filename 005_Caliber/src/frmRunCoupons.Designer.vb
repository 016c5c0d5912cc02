<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRunCoupons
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRunCoupons))
        Me.RepositoryItemProgressBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.btnRun = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiExpandAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiCollapseAll = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpStartDate = New ControlsLib.BMDatePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fb = New System.Windows.Forms.FolderBrowserDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.chkMultiplePerPage = New ControlsLib.TGCheckBox()
        Me.chkPartial = New ControlsLib.TGCheckBox()
        Me.btnHelp = New ControlsLib.DJButton()
        Me.chkCurrentMonth = New ControlsLib.TGCheckBox()
        Me.lblFutureMonths = New System.Windows.Forms.Label()
        Me.txtMonths = New ControlsLib.DJTextBox()
        Me.pnlOptions = New System.Windows.Forms.Panel()
        Me.pbMain = New DevExpress.XtraEditors.ProgressBarControl()
        Me.sbMain = New DevExpress.XtraEditors.LabelControl()
        Me.rdoClientSettings = New ControlsLib.BMRadioButton()
        Me.rdoAutomatedOutput = New ControlsLib.BMRadioButton()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMultiplePerPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMultiplePerPage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPartial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPartial.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCurrentMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCurrentMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMonths.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptions.SuspendLayout()
        CType(Me.pbMain.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RepositoryItemProgressBar2
        '
        Me.RepositoryItemProgressBar2.Name = "RepositoryItemProgressBar2"
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tvMain.Location = New System.Drawing.Point(0, 31)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsView.ShowCheckBoxes = True
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(633, 480)
        Me.tvMain.TabIndex = 5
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
        Me.btnRun.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnRun.Location = New System.Drawing.Point(493, 649)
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
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(573, 649)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Panel1.Controls.Add(Me.tvMain)
        Me.Panel1.Location = New System.Drawing.Point(14, 65)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(633, 514)
        Me.Panel1.TabIndex = 29
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(633, 28)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarStaticItem1, Me.BarEditItem1, Me.bbiExpandAll, Me.bbiCollapseAll})
        Me.BarManager1.MaxItemId = 4
        '
        'Bar1
        '
        Me.Bar1.BarName = "toolbar"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiExpandAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiCollapseAll)})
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
        Me.bbiExpandAll.Id = 2
        Me.bbiExpandAll.ImageOptions.Image = CType(resources.GetObject("bbiExpandAll.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiExpandAll.ImageOptions.LargeImage = CType(resources.GetObject("bbiExpandAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiExpandAll.Name = "bbiExpandAll"
        '
        'bbiCollapseAll
        '
        Me.bbiCollapseAll.Caption = "Collapse All"
        Me.bbiCollapseAll.Id = 3
        Me.bbiCollapseAll.ImageOptions.Image = CType(resources.GetObject("bbiCollapseAll.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiCollapseAll.ImageOptions.LargeImage = CType(resources.GetObject("bbiCollapseAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiCollapseAll.Name = "bbiCollapseAll"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(659, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 683)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(659, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 683)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(659, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 683)
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.AccessibleName = "sbMain"
        Me.BarStaticItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.BarStaticItem1.Hint = Nothing
        Me.BarStaticItem1.Id = 0
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarEditItem1
        '
        Me.BarEditItem1.AccessibleName = "pbMain"
        Me.BarEditItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarEditItem1.Edit = Me.RepositoryItemProgressBar2
        Me.BarEditItem1.EditValue = 0
        Me.BarEditItem1.Hint = Nothing
        Me.BarEditItem1.Id = 1
        Me.BarEditItem1.Name = "BarEditItem1"
        Me.BarEditItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(257, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Select appropriate billing records for coupon output:"
        '
        'dtpStartDate
        '
        Me.dtpStartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpStartDate.Checked = False
        Me.dtpStartDate.CustomFormat = "d"
        Me.dtpStartDate.DisplayWhenDisabled = False
        Me.dtpStartDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpStartDate.Format = Nothing
        Me.dtpStartDate.Location = New System.Drawing.Point(14, 22)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.OverrideParentEnabledCheck = False
        Me.dtpStartDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStartDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStartDate.Properties.NullText = " "
        Me.dtpStartDate.ShowCheckBox = False
        Me.dtpStartDate.Size = New System.Drawing.Size(133, 20)
        Me.dtpStartDate.TabIndex = 32
        Me.dtpStartDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(11, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Billing Record Start Date:"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'chkMultiplePerPage
        '
        Me.chkMultiplePerPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkMultiplePerPage.AutoCheck = False
        Me.chkMultiplePerPage.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMultiplePerPage.Location = New System.Drawing.Point(51, 608)
        Me.chkMultiplePerPage.Name = "chkMultiplePerPage"
        Me.chkMultiplePerPage.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMultiplePerPage.Properties.Appearance.Options.UseBackColor = True
        Me.chkMultiplePerPage.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMultiplePerPage.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkMultiplePerPage.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkMultiplePerPage.Properties.AutoHeight = False
        Me.chkMultiplePerPage.Properties.Caption = "Print coupons for different owners on same page."
        Me.chkMultiplePerPage.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMultiplePerPage.Size = New System.Drawing.Size(283, 19)
        Me.chkMultiplePerPage.TabIndex = 35
        Me.chkMultiplePerPage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMultiplePerPage.UseVisualStyleBackColor = False
        '
        'chkPartial
        '
        Me.chkPartial.AutoCheck = False
        Me.chkPartial.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPartial.Location = New System.Drawing.Point(153, 25)
        Me.chkPartial.Name = "chkPartial"
        Me.chkPartial.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPartial.Properties.Appearance.Options.UseBackColor = True
        Me.chkPartial.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPartial.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkPartial.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPartial.Properties.AutoHeight = False
        Me.chkPartial.Properties.Caption = "Print Partial for Current Year"
        Me.chkPartial.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPartial.Size = New System.Drawing.Size(169, 19)
        Me.chkPartial.TabIndex = 36
        Me.chkPartial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPartial.UseVisualStyleBackColor = False
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.ImageKey = ""
        Me.btnHelp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnHelp.Location = New System.Drawing.Point(627, 12)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(20, 20)
        Me.btnHelp.TabIndex = 37
        Me.btnHelp.Text = "?"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'chkCurrentMonth
        '
        Me.chkCurrentMonth.AutoCheck = False
        Me.chkCurrentMonth.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCurrentMonth.EditValue = True
        Me.chkCurrentMonth.Location = New System.Drawing.Point(16, 6)
        Me.chkCurrentMonth.Name = "chkCurrentMonth"
        Me.chkCurrentMonth.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCurrentMonth.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkCurrentMonth.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCurrentMonth.Properties.AutoHeight = False
        Me.chkCurrentMonth.Properties.Caption = "Include Current Month"
        Me.chkCurrentMonth.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCurrentMonth.Size = New System.Drawing.Size(144, 19)
        Me.chkCurrentMonth.TabIndex = 38
        Me.chkCurrentMonth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCurrentMonth.UseVisualStyleBackColor = False
        '
        'lblFutureMonths
        '
        Me.lblFutureMonths.AutoSize = True
        Me.lblFutureMonths.Location = New System.Drawing.Point(13, 26)
        Me.lblFutureMonths.Name = "lblFutureMonths"
        Me.lblFutureMonths.Size = New System.Drawing.Size(132, 13)
        Me.lblFutureMonths.TabIndex = 39
        Me.lblFutureMonths.Text = "Future Months to Include:"
        '
        'txtMonths
        '
        Me.txtMonths.AcceptsReturn = False
        Me.txtMonths.AutoCompleteCustomSource = Nothing
        Me.txtMonths.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMonths.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMonths.Location = New System.Drawing.Point(161, 23)
        Me.txtMonths.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMonths.Name = "txtMonths"
        Me.txtMonths.PasswordChar = ""
        Me.txtMonths.ShortCutsEnabled = False
        Me.txtMonths.Size = New System.Drawing.Size(45, 20)
        Me.txtMonths.TabIndex = 40
        Me.txtMonths.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'pnlOptions
        '
        Me.pnlOptions.BackColor = System.Drawing.Color.Transparent
        Me.pnlOptions.Controls.Add(Me.chkCurrentMonth)
        Me.pnlOptions.Controls.Add(Me.txtMonths)
        Me.pnlOptions.Controls.Add(Me.lblFutureMonths)
        Me.pnlOptions.Location = New System.Drawing.Point(328, 12)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(226, 46)
        Me.pnlOptions.TabIndex = 41
        Me.pnlOptions.Visible = False
        '
        'pbMain
        '
        Me.pbMain.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbMain.Location = New System.Drawing.Point(14, 659)
        Me.pbMain.MenuManager = Me.BarManager1
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(124, 18)
        Me.pbMain.TabIndex = 6
        Me.pbMain.Visible = False
        '
        'sbMain
        '
        Me.sbMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbMain.AutoEllipsis = True
        Me.sbMain.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.sbMain.Location = New System.Drawing.Point(144, 663)
        Me.sbMain.Name = "sbMain"
        Me.sbMain.Size = New System.Drawing.Size(343, 13)
        Me.sbMain.TabIndex = 46
        Me.sbMain.Text = "LabelControl1"
        Me.sbMain.Visible = False
        '
        'rdoClientSettings
        '
        Me.rdoClientSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoClientSettings.AutoSize = True
        Me.rdoClientSettings.Checked = True
        Me.rdoClientSettings.Location = New System.Drawing.Point(33, 585)
        Me.rdoClientSettings.Name = "rdoClientSettings"
        Me.rdoClientSettings.Size = New System.Drawing.Size(176, 17)
        Me.rdoClientSettings.TabIndex = 51
        Me.rdoClientSettings.TabStop = True
        Me.rdoClientSettings.Text = "Use Client settings for Coupons"
        Me.rdoClientSettings.UseVisualStyleBackColor = False
        '
        'rdoAutomatedOutput
        '
        Me.rdoAutomatedOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoAutomatedOutput.AutoSize = True
        Me.rdoAutomatedOutput.Location = New System.Drawing.Point(33, 633)
        Me.rdoAutomatedOutput.Name = "rdoAutomatedOutput"
        Me.rdoAutomatedOutput.Size = New System.Drawing.Size(226, 17)
        Me.rdoAutomatedOutput.TabIndex = 52
        Me.rdoAutomatedOutput.Text = "Use automated 3rd-Party Printing process"
        Me.rdoAutomatedOutput.UseVisualStyleBackColor = False
        '
        'frmRunCoupons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(659, 683)
        Me.Controls.Add(Me.rdoAutomatedOutput)
        Me.Controls.Add(Me.rdoClientSettings)
        Me.Controls.Add(Me.sbMain)
        Me.Controls.Add(Me.pbMain)
        Me.Controls.Add(Me.pnlOptions)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.chkPartial)
        Me.Controls.Add(Me.chkMultiplePerPage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpStartDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRunCoupons"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Run Coupons"
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMultiplePerPage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMultiplePerPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPartial.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPartial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCurrentMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCurrentMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMonths.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptions.ResumeLayout(False)
        Me.pnlOptions.PerformLayout()
        CType(Me.pbMain.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tvMain As ControlsLib.DJTreeView
    Friend WithEvents btnRun As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents dtpStartDate As ControlsLib.BMDatePicker
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents fb As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents chkMultiplePerPage As ControlsLib.TGCheckBox
    Friend WithEvents chkPartial As ControlsLib.TGCheckBox
    Friend WithEvents btnHelp As ControlsLib.DJButton
    Friend WithEvents chkCurrentMonth As ControlsLib.TGCheckBox
    Friend WithEvents lblFutureMonths As System.Windows.Forms.Label
    Friend WithEvents txtMonths As ControlsLib.DJTextBox
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiExpandAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiCollapseAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemProgressBar2 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents sbMain As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pbMain As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents rdoAutomatedOutput As ControlsLib.BMRadioButton
    Friend WithEvents rdoClientSettings As ControlsLib.BMRadioButton
End Class
