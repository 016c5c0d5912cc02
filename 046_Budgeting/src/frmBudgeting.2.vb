Imports CommonObjects
Imports schDataTables
Imports DataImport
Imports SharedObjects.SharedObjectFunctions
Imports ControlsLib.ControlsFunctions
Imports ControlsLib.GridFunctions
Imports System.IO
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports System.Data.SqlClient





Partial Public Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

    <DebuggerStepThrough()> private sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBudgeting))
        Me.pnlClientArea = New System.Windows.Forms.Panel()
        Me.cmbCostCenters = New ControlsLib.BMComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkLocked = New ControlsLib.TGCheckBox()
        Me.chkApproved = New ControlsLib.TGCheckBox()
        Me.cboClients = New SharedObjects.kwCombobox()
        Me.txtNote = New ControlsLib.BMMultiLineTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtName = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtYear = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCC = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblDiff = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblExpense = New System.Windows.Forms.Label()
        Me.lblIncome = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncreaseDecreaseEntireRowByPercentageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.bw1 = New System.ComponentModel.BackgroundWorker()
        Me.bwComputeIEtotals = New System.ComponentModel.BackgroundWorker()
        Me.dgBudget = New ControlsLib.BMDataGridView()
        Me.gvBudget = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
        Me.FilePopupMenu = New DevExpress.XtraBars.PopupMenu()
        Me.bmiImportBudgetToolStripMenuItem = New DevExpress.XtraBars.BarButtonItem()
        Me.bmiPrintToolStripMenuItem = New DevExpress.XtraBars.BarButtonItem()
        Me.bmiCloseToolStripMenuItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem17 = New DevExpress.XtraBars.BarButtonItem()
        Me.ViewPopupMenu = New DevExpress.XtraBars.PopupMenu()
        Me.bmiShowOnlyItemsWithBudgetAMount = New DevExpress.XtraBars.BarButtonItem()
        Me.bmiShowOnlyIncomeExpense = New DevExpress.XtraBars.BarButtonItem()
        Me.bmiShowCategoryHeaders = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.bmiFullMonth = New DevExpress.XtraBars.BarButtonItem()
        Me.bmiMonthAbbrevLower = New DevExpress.XtraBars.BarButtonItem()
        Me.bmiMonthUpper = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem20 = New DevExpress.XtraBars.BarButtonItem()
        Me.ActionsPopupMenu = New DevExpress.XtraBars.PopupMenu()
        Me.bmiCreateNewBudgetFromCurrent = New DevExpress.XtraBars.BarButtonItem()
        Me.bmiCreateNewBudgetFromAct = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiOpen = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSave = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSwitchTotalColumn = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.dgTotals = New ControlsLib.BMDataGridView()
        Me.gvTotals = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pbMainBudgetingHelp = New System.Windows.Forms.PictureBox()
        Me.pnlClientArea.SuspendLayout()
        CType(Me.cmbCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLocked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLocked.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproved.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.dgBudget, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvBudget, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilePopupMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ViewPopupMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ActionsPopupMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMainBudgetingHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlClientArea
        '
        Me.pnlClientArea.BackColor = System.Drawing.Color.Transparent
        Me.pnlClientArea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlClientArea.Controls.Add(Me.cmbCostCenters)
        Me.pnlClientArea.Controls.Add(Me.Label4)
        Me.pnlClientArea.Controls.Add(Me.chkLocked)
        Me.pnlClientArea.Controls.Add(Me.chkApproved)
        Me.pnlClientArea.Controls.Add(Me.cboClients)
        Me.pnlClientArea.Controls.Add(Me.txtNote)
        Me.pnlClientArea.Controls.Add(Me.Label5)
        Me.pnlClientArea.Controls.Add(Me.txtName)
        Me.pnlClientArea.Controls.Add(Me.Label3)
        Me.pnlClientArea.Controls.Add(Me.txtYear)
        Me.pnlClientArea.Controls.Add(Me.Label2)
        Me.pnlClientArea.Controls.Add(Me.Label1)
        Me.pnlClientArea.Controls.Add(Me.lblCC)
        Me.pnlClientArea.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlClientArea.Enabled = False
        Me.pnlClientArea.Location = New System.Drawing.Point(0, 79)
        Me.pnlClientArea.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pnlClientArea.Name = "pnlClientArea"
        Me.pnlClientArea.Size = New System.Drawing.Size(1188, 118)
        Me.pnlClientArea.TabIndex = 2
        '
        'cmbCostCenters
        '
        Me.cmbCostCenters.AutoCompleteCustomSource = CType(resources.GetObject("cmbCostCenters.AutoCompleteCustomSource"), Object)
        Me.cmbCostCenters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbCostCenters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbCostCenters.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbCostCenters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCostCenters.DropDownWidth = 0
        Me.cmbCostCenters.DroppedDown = False
        Me.cmbCostCenters.FormattingEnabled = False
        Me.cmbCostCenters.Location = New System.Drawing.Point(646, 74)
        Me.cmbCostCenters.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbCostCenters.MaxDropDownItems = 7
        Me.cmbCostCenters.Name = "cmbCostCenters"
        Me.cmbCostCenters.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCostCenters.Size = New System.Drawing.Size(388, 28)
        Me.cmbCostCenters.Sorted = False
        Me.cmbCostCenters.TabIndex = 14
        Me.cmbCostCenters.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Maroon
        Me.Label4.Location = New System.Drawing.Point(202, 48)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(155, 19)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "*Year Budget Begins"
        '
        'chkLocked
        '
        Me.chkLocked.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLocked.AutoCheck = False
        Me.chkLocked.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLocked.Location = New System.Drawing.Point(1067, 38)
        Me.chkLocked.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkLocked.Name = "chkLocked"
        Me.chkLocked.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLocked.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLocked.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLocked.Properties.AutoHeight = False
        Me.chkLocked.Properties.Caption = "Locked"
        Me.chkLocked.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLocked.Size = New System.Drawing.Size(94, 26)
        Me.chkLocked.TabIndex = 18
        Me.chkLocked.TabStop = False
        Me.chkLocked.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLocked.UseVisualStyleBackColor = False
        '
        'chkApproved
        '
        Me.chkApproved.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkApproved.AutoCheck = False
        Me.chkApproved.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproved.Location = New System.Drawing.Point(1066, 8)
        Me.chkApproved.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkApproved.Name = "chkApproved"
        Me.chkApproved.Properties.Appearance.Options.UseTextOptions = True
        Me.chkApproved.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkApproved.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkApproved.Properties.AutoHeight = False
        Me.chkApproved.Properties.Caption = "Approved"
        Me.chkApproved.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkApproved.Size = New System.Drawing.Size(114, 26)
        Me.chkApproved.TabIndex = 14
        Me.chkApproved.TabStop = False
        Me.chkApproved.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproved.UseVisualStyleBackColor = False
        '
        'cboClients
        '
        Me.cboClients.AutoCompleteCustomSource = CType(resources.GetObject("cboClients.AutoCompleteCustomSource"), Object)
        Me.cboClients.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboClients.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboClients.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboClients.DropDownWidth = 0
        Me.cboClients.DroppedDown = False
        Me.cboClients.FormattingEnabled = False
        Me.cboClients.Location = New System.Drawing.Point(132, 8)
        Me.cboClients.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboClients.MaxDropDownItems = 7
        Me.cboClients.MustMatch = True
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboClients.Size = New System.Drawing.Size(406, 28)
        Me.cboClients.Sorted = False
        Me.cboClients.TabIndex = 0
        '
        'txtNote
        '
        Me.txtNote.AcceptsReturn = True
        Me.txtNote.AcceptsTab = False
        Me.txtNote.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNote.Location = New System.Drawing.Point(646, 8)
        Me.txtNote.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtNote.MultiLine = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(388, 60)
        Me.txtNote.TabIndex = 4
        Me.txtNote.TabStop = False
        Me.txtNote.WordWrap = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(588, 12)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 19)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Note:"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(132, 76)
        Me.txtName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = ""
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(406, 28)
        Me.txtName.TabIndex = 2
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 82)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 19)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Budget Name:"
        '
        'txtYear
        '
        Me.txtYear.AcceptsReturn = False
        Me.txtYear.AutoCompleteCustomSource = Nothing
        Me.txtYear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtYear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtYear.Location = New System.Drawing.Point(132, 44)
        Me.txtYear.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtYear.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtYear.Name = "txtYear"
        Me.txtYear.PasswordChar = ""
        Me.txtYear.ShortCutsEnabled = False
        Me.txtYear.Size = New System.Drawing.Size(64, 28)
        Me.txtYear.TabIndex = 1
        Me.txtYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 48)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 19)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Budget Year:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 19)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Client:"
        '
        'lblCC
        '
        Me.lblCC.AutoSize = True
        Me.lblCC.BackColor = System.Drawing.Color.Transparent
        Me.lblCC.Location = New System.Drawing.Point(544, 80)
        Me.lblCC.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(97, 19)
        Me.lblCC.TabIndex = 20
        Me.lblCC.Text = "Cost Center:"
        Me.lblCC.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.lblDiff)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.lblExpense)
        Me.Panel2.Controls.Add(Me.lblIncome)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Location = New System.Drawing.Point(0, 760)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1188, 98)
        Me.Panel2.TabIndex = 3
        '
        'lblDiff
        '
        Me.lblDiff.BackColor = System.Drawing.Color.Transparent
        Me.lblDiff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiff.Location = New System.Drawing.Point(206, 50)
        Me.lblDiff.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDiff.Name = "lblDiff"
        Me.lblDiff.Size = New System.Drawing.Size(154, 20)
        Me.lblDiff.TabIndex = 13
        Me.lblDiff.Text = "$0.00"
        Me.lblDiff.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(108, 50)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(86, 19)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Difference:"
        '
        'lblExpense
        '
        Me.lblExpense.BackColor = System.Drawing.Color.Transparent
        Me.lblExpense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpense.Location = New System.Drawing.Point(206, 28)
        Me.lblExpense.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblExpense.Name = "lblExpense"
        Me.lblExpense.Size = New System.Drawing.Size(154, 20)
        Me.lblExpense.TabIndex = 11
        Me.lblExpense.Text = "     $0.00"
        Me.lblExpense.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIncome
        '
        Me.lblIncome.BackColor = System.Drawing.Color.Transparent
        Me.lblIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblIncome.Location = New System.Drawing.Point(206, 6)
        Me.lblIncome.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblIncome.Name = "lblIncome"
        Me.lblIncome.Size = New System.Drawing.Size(154, 20)
        Me.lblIncome.TabIndex = 10
        Me.lblIncome.Text = "$0.00"
        Me.lblIncome.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 28)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(183, 19)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Expense Accounts Total:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 6)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(178, 19)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Income Accounts Total:"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 5
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(1066, 50)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(110, 40)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(5, "ClosePreviewHS.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(946, 50)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(110, 40)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearRowToolStripMenuItem, Me.IncreaseDecreaseEntireRowByPercentageToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(429, 68)
        '
        'ClearRowToolStripMenuItem
        '
        Me.ClearRowToolStripMenuItem.Name = "ClearRowToolStripMenuItem"
        Me.ClearRowToolStripMenuItem.Size = New System.Drawing.Size(428, 32)
        Me.ClearRowToolStripMenuItem.Text = "Clear Row"
        '
        'IncreaseDecreaseEntireRowByPercentageToolStripMenuItem
        '
        Me.IncreaseDecreaseEntireRowByPercentageToolStripMenuItem.Name = "IncreaseDecreaseEntireRowByPercentageToolStripMenuItem"
        Me.IncreaseDecreaseEntireRowByPercentageToolStripMenuItem.Size = New System.Drawing.Size(428, 32)
        Me.IncreaseDecreaseEntireRowByPercentageToolStripMenuItem.Text = "Increase/Decrease entire row by percentage"
        '
        'bw1
        '
        Me.bw1.WorkerSupportsCancellation = True
        '
        'dgBudget
        '
        Me.dgBudget.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgBudget.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgBudget.ExtraViewSettingsString = ""
        Me.dgBudget.Location = New System.Drawing.Point(0, 192)
        Me.dgBudget.MainView = Me.gvBudget
        Me.dgBudget.ManualLoading = False
        Me.dgBudget.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgBudget.Name = "dgBudget"
        Me.dgBudget.Size = New System.Drawing.Size(1188, 528)
        Me.dgBudget.TabIndex = 4
        Me.dgBudget.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvBudget})
        Me.dgBudget.ViewSettingsFolderName = "Caliber"
        '
        'gvBudget
        '
        Me.gvBudget.DetailHeight = 523
        Me.gvBudget.FixedLineWidth = 1
        Me.gvBudget.GridControl = Me.dgBudget
        Me.gvBudget.Name = "gvBudget"
        Me.gvBudget.OptionsView.ShowGroupPanel = False
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(61, 4)
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiNew, Me.bbiOpen, Me.bbiSave, Me.bbiDelete, Me.bbiPrint, Me.bbiSwitchTotalColumn, Me.bmiImportBudgetToolStripMenuItem, Me.bmiPrintToolStripMenuItem, Me.bmiCloseToolStripMenuItem, Me.BarButtonItem10, Me.bmiShowOnlyItemsWithBudgetAMount, Me.bmiShowOnlyIncomeExpense, Me.bmiShowCategoryHeaders, Me.bmiFullMonth, Me.bmiMonthAbbrevLower, Me.bmiMonthUpper, Me.BarSubItem1, Me.BarButtonItem17, Me.bmiCreateNewBudgetFromCurrent, Me.bmiCreateNewBudgetFromAct, Me.BarButtonItem20})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 21
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem10), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem17), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem20)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Custom 3"
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.ActAsDropDown = True
        Me.BarButtonItem10.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem10.AllowDrawArrow = False
        Me.BarButtonItem10.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem10.Caption = "File"
        Me.BarButtonItem10.DropDownControl = Me.FilePopupMenu
        Me.BarButtonItem10.Hint = Nothing
        Me.BarButtonItem10.Id = 9
        Me.BarButtonItem10.Name = "BarButtonItem10"
        Me.BarButtonItem10.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'FilePopupMenu
        '
        Me.FilePopupMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bmiImportBudgetToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.bmiPrintToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.bmiCloseToolStripMenuItem)})
        Me.FilePopupMenu.Manager = Me.BarManager1
        Me.FilePopupMenu.Name = "FilePopupMenu"
        '
        'bmiImportBudgetToolStripMenuItem
        '
        Me.bmiImportBudgetToolStripMenuItem.AccessibleName = "ImportBudgetToolStripMenuItem"
        Me.bmiImportBudgetToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bmiImportBudgetToolStripMenuItem.Caption = "Import Budget"
        Me.bmiImportBudgetToolStripMenuItem.Hint = Nothing
        Me.bmiImportBudgetToolStripMenuItem.Id = 6
        Me.bmiImportBudgetToolStripMenuItem.Name = "bmiImportBudgetToolStripMenuItem"
        Me.bmiImportBudgetToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'bmiPrintToolStripMenuItem
        '
        Me.bmiPrintToolStripMenuItem.AccessibleName = "PrintToolStripMenuItem"
        Me.bmiPrintToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bmiPrintToolStripMenuItem.Caption = "Print"
        Me.bmiPrintToolStripMenuItem.Hint = Nothing
        Me.bmiPrintToolStripMenuItem.Id = 7
        Me.bmiPrintToolStripMenuItem.Name = "bmiPrintToolStripMenuItem"
        Me.bmiPrintToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'bmiCloseToolStripMenuItem
        '
        Me.bmiCloseToolStripMenuItem.AccessibleName = "CloseToolStripMenuItem"
        Me.bmiCloseToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bmiCloseToolStripMenuItem.Caption = "Close"
        Me.bmiCloseToolStripMenuItem.Hint = Nothing
        Me.bmiCloseToolStripMenuItem.Id = 8
        Me.bmiCloseToolStripMenuItem.Name = "bmiCloseToolStripMenuItem"
        Me.bmiCloseToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'BarButtonItem17
        '
        Me.BarButtonItem17.ActAsDropDown = True
        Me.BarButtonItem17.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem17.AllowDrawArrow = False
        Me.BarButtonItem17.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem17.Caption = "View"
        Me.BarButtonItem17.DropDownControl = Me.ViewPopupMenu
        Me.BarButtonItem17.Hint = Nothing
        Me.BarButtonItem17.Id = 17
        Me.BarButtonItem17.Name = "BarButtonItem17"
        Me.BarButtonItem17.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'ViewPopupMenu
        '
        Me.ViewPopupMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bmiShowOnlyItemsWithBudgetAMount), New DevExpress.XtraBars.LinkPersistInfo(Me.bmiShowOnlyIncomeExpense), New DevExpress.XtraBars.LinkPersistInfo(Me.bmiShowCategoryHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1, True)})
        Me.ViewPopupMenu.Manager = Me.BarManager1
        Me.ViewPopupMenu.Name = "ViewPopupMenu"
        '
        'bmiShowOnlyItemsWithBudgetAMount
        '
        Me.bmiShowOnlyItemsWithBudgetAMount.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bmiShowOnlyItemsWithBudgetAMount.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bmiShowOnlyItemsWithBudgetAMount.Caption = "Show only items with budget amounts"
        Me.bmiShowOnlyItemsWithBudgetAMount.Hint = Nothing
        Me.bmiShowOnlyItemsWithBudgetAMount.Id = 10
        Me.bmiShowOnlyItemsWithBudgetAMount.Name = "bmiShowOnlyItemsWithBudgetAMount"
        Me.bmiShowOnlyItemsWithBudgetAMount.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'bmiShowOnlyIncomeExpense
        '
        Me.bmiShowOnlyIncomeExpense.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bmiShowOnlyIncomeExpense.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bmiShowOnlyIncomeExpense.Caption = "Show only income and expense accounts"
        Me.bmiShowOnlyIncomeExpense.Hint = Nothing
        Me.bmiShowOnlyIncomeExpense.Id = 11
        Me.bmiShowOnlyIncomeExpense.Name = "bmiShowOnlyIncomeExpense"
        Me.bmiShowOnlyIncomeExpense.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'bmiShowCategoryHeaders
        '
        Me.bmiShowCategoryHeaders.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bmiShowCategoryHeaders.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bmiShowCategoryHeaders.Caption = "Show Category Headers"
        Me.bmiShowCategoryHeaders.Hint = Nothing
        Me.bmiShowCategoryHeaders.Id = 12
        Me.bmiShowCategoryHeaders.Name = "bmiShowCategoryHeaders"
        Me.bmiShowCategoryHeaders.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'BarSubItem1
        '
        Me.BarSubItem1.AccessibleName = "MonthHeaderStyleToolStripMenuItem"
        Me.BarSubItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarSubItem1.Caption = "Month Header Style"
        Me.BarSubItem1.Hint = Nothing
        Me.BarSubItem1.Id = 13
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bmiFullMonth), New DevExpress.XtraBars.LinkPersistInfo(Me.bmiMonthAbbrevLower), New DevExpress.XtraBars.LinkPersistInfo(Me.bmiMonthUpper)})
        Me.BarSubItem1.Name = "BarSubItem1"
        Me.BarSubItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'bmiFullMonth
        '
        Me.bmiFullMonth.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bmiFullMonth.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bmiFullMonth.Caption = "January, February..."
        Me.bmiFullMonth.GroupIndex = 22
        Me.bmiFullMonth.Hint = Nothing
        Me.bmiFullMonth.Id = 14
        Me.bmiFullMonth.Name = "bmiFullMonth"
        Me.bmiFullMonth.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'bmiMonthAbbrevLower
        '
        Me.bmiMonthAbbrevLower.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bmiMonthAbbrevLower.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bmiMonthAbbrevLower.Caption = "Jan, Feb..."
        Me.bmiMonthAbbrevLower.GroupIndex = 22
        Me.bmiMonthAbbrevLower.Hint = Nothing
        Me.bmiMonthAbbrevLower.Id = 15
        Me.bmiMonthAbbrevLower.Name = "bmiMonthAbbrevLower"
        Me.bmiMonthAbbrevLower.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'bmiMonthUpper
        '
        Me.bmiMonthUpper.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bmiMonthUpper.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bmiMonthUpper.Caption = "JAN, FEB..."
        Me.bmiMonthUpper.GroupIndex = 22
        Me.bmiMonthUpper.Hint = Nothing
        Me.bmiMonthUpper.Id = 16
        Me.bmiMonthUpper.Name = "bmiMonthUpper"
        Me.bmiMonthUpper.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'BarButtonItem20
        '
        Me.BarButtonItem20.ActAsDropDown = True
        Me.BarButtonItem20.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem20.AllowDrawArrow = False
        Me.BarButtonItem20.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem20.Caption = "Actions"
        Me.BarButtonItem20.DropDownControl = Me.ActionsPopupMenu
        Me.BarButtonItem20.Hint = Nothing
        Me.BarButtonItem20.Id = 20
        Me.BarButtonItem20.Name = "BarButtonItem20"
        Me.BarButtonItem20.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'ActionsPopupMenu
        '
        Me.ActionsPopupMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bmiCreateNewBudgetFromCurrent), New DevExpress.XtraBars.LinkPersistInfo(Me.bmiCreateNewBudgetFromAct)})
        Me.ActionsPopupMenu.Manager = Me.BarManager1
        Me.ActionsPopupMenu.Name = "ActionsPopupMenu"
        '
        'bmiCreateNewBudgetFromCurrent
        '
        Me.bmiCreateNewBudgetFromCurrent.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bmiCreateNewBudgetFromCurrent.Caption = "Create New Budget from Current"
        Me.bmiCreateNewBudgetFromCurrent.Enabled = False
        Me.bmiCreateNewBudgetFromCurrent.Hint = Nothing
        Me.bmiCreateNewBudgetFromCurrent.Id = 18
        Me.bmiCreateNewBudgetFromCurrent.Name = "bmiCreateNewBudgetFromCurrent"
        Me.bmiCreateNewBudgetFromCurrent.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'bmiCreateNewBudgetFromAct
        '
        Me.bmiCreateNewBudgetFromAct.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bmiCreateNewBudgetFromAct.Caption = "Create New Budget from Actuals"
        Me.bmiCreateNewBudgetFromAct.Hint = Nothing
        Me.bmiCreateNewBudgetFromAct.Id = 19
        Me.bmiCreateNewBudgetFromAct.Name = "bmiCreateNewBudgetFromAct"
        Me.bmiCreateNewBudgetFromAct.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 2"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 1
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNew), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiOpen), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSave), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSwitchTotalColumn, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Custom 2"
        '
        'bbiNew
        '
        Me.bbiNew.AccessibleName = "tsbNew"
        Me.bbiNew.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiNew.Caption = "New Budget"
        Me.bbiNew.Hint = "New Budget"
        Me.bbiNew.Id = 1
        Me.bbiNew.ImageOptions.ImageUri.Uri = "Add"
        Me.bbiNew.Name = "bbiNew"
        Me.bbiNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiOpen
        '
        Me.bbiOpen.AccessibleName = "tsbOpen"
        Me.bbiOpen.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiOpen.Caption = "Open"
        Me.bbiOpen.Hint = "Open"
        Me.bbiOpen.Id = 0
        Me.bbiOpen.ImageOptions.ImageUri.Uri = "Open"
        Me.bbiOpen.Name = "bbiOpen"
        Me.bbiOpen.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiSave
        '
        Me.bbiSave.AccessibleName = "tsbSave"
        Me.bbiSave.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiSave.Caption = "Save"
        Me.bbiSave.Enabled = False
        Me.bbiSave.Hint = "Save"
        Me.bbiSave.Id = 2
        Me.bbiSave.ImageOptions.ImageUri.Uri = "Save"
        Me.bbiSave.Name = "bbiSave"
        Me.bbiSave.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiDelete
        '
        Me.bbiDelete.AccessibleName = "tsbDelete"
        Me.bbiDelete.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiDelete.Caption = "Delete"
        Me.bbiDelete.Enabled = False
        Me.bbiDelete.Hint = "Delete"
        Me.bbiDelete.Id = 3
        Me.bbiDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDelete.Name = "bbiDelete"
        Me.bbiDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiPrint
        '
        Me.bbiPrint.AccessibleName = "tsbPrint"
        Me.bbiPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiPrint.Caption = "Print"
        Me.bbiPrint.Hint = "Print"
        Me.bbiPrint.Id = 4
        Me.bbiPrint.ImageOptions.ImageUri.Uri = "Print"
        Me.bbiPrint.Name = "bbiPrint"
        Me.bbiPrint.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiSwitchTotalColumn
        '
        Me.bbiSwitchTotalColumn.AccessibleName = "tsbSwitchTotalColumn"
        Me.bbiSwitchTotalColumn.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiSwitchTotalColumn.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bbiSwitchTotalColumn.Caption = "Move Total Column to Right"
        Me.bbiSwitchTotalColumn.Hint = "Move Total Column to Right"
        Me.bbiSwitchTotalColumn.Id = 5
        Me.bbiSwitchTotalColumn.ImageOptions.ImageUri.Uri = "Columns"
        Me.bbiSwitchTotalColumn.Name = "bbiSwitchTotalColumn"
        Me.bbiSwitchTotalColumn.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1188, 79)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 860)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1188, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 79)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 781)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1188, 79)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 781)
        '
        'dgTotals
        '
        Me.dgTotals.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgTotals.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgTotals.ExtraViewSettingsString = ""
        Me.dgTotals.Location = New System.Drawing.Point(0, 722)
        Me.dgTotals.MainView = Me.gvTotals
        Me.dgTotals.ManualLoading = False
        Me.dgTotals.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgTotals.MenuManager = Me.BarManager1
        Me.dgTotals.Name = "dgTotals"
        Me.dgTotals.Size = New System.Drawing.Size(1188, 36)
        Me.dgTotals.TabIndex = 9
        Me.dgTotals.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTotals})
        Me.dgTotals.ViewSettingsFolderName = "Caliber"
        '
        'gvTotals
        '
        Me.gvTotals.DetailHeight = 523
        Me.gvTotals.FixedLineWidth = 1
        Me.gvTotals.GridControl = Me.dgTotals
        Me.gvTotals.Name = "gvTotals"
        Me.gvTotals.OptionsView.ShowColumnHeaders = False
        Me.gvTotals.OptionsView.ShowGroupPanel = False
        '
        'pbMainBudgetingHelp
        '
        Me.pbMainBudgetingHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbMainBudgetingHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbMainBudgetingHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbMainBudgetingHelp.Image = My.Resources.Resources.infoIcon
        Me.pbMainBudgetingHelp.Location = New System.Drawing.Point(1155, 4)
        Me.pbMainBudgetingHelp.Name = "pbMainBudgetingHelp"
        Me.pbMainBudgetingHelp.Size = New System.Drawing.Size(14, 14)
        Me.pbMainBudgetingHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbMainBudgetingHelp.TabIndex = 127
        Me.pbMainBudgetingHelp.TabStop = False
        Me.pbMainBudgetingHelp.Tag = "77"
        '
        'frmBudgeting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1188, 860)
        Me.Controls.Add(Me.pbMainBudgetingHelp)
        Me.Controls.Add(Me.dgTotals)
        Me.Controls.Add(Me.dgBudget)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlClientArea)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBudgeting"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Budgeting"
        Me.pnlClientArea.ResumeLayout(False)
        Me.pnlClientArea.PerformLayout()
        CType(Me.cmbCostCenters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLocked.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLocked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproved.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.dgBudget, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvBudget, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilePopupMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewPopupMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ActionsPopupMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgTotals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvTotals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMainBudgetingHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
