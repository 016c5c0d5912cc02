Imports System.Reflection
Imports LoggingService

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendorCredits
    Inherits DevExpress.XtraEditors.XtraForm

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {disposing}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try
            Try
                If disposing Then
                    If Not (components Is Nothing) Then
                        components.Dispose()
                    End If
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'Required by the Windows Form Designer
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendorCredits))
        Me.dgCredits = New ControlsLib.DJWindowsDataGridView()
        Me.colSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colAmountToApply = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAppliedAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMemoDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRefNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLAccount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLPosted = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colGLPostDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbClients = New ControlsLib.BMComboBox()
        Me.cmbVendors = New ControlsLib.BMComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tsCreditsContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.btnApply = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.chkShowClosed = New ControlsLib.TGCheckBox()
        Me.rdoVendors = New System.Windows.Forms.RadioButton()
        Me.rdoEmployees = New System.Windows.Forms.RadioButton()
        Me.rdoOtherpayess = New System.Windows.Forms.RadioButton()
        Me.cmbEmployees = New ControlsLib.BMComboBox()
        Me.cmbOtherPayees = New ControlsLib.BMComboBox()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsCredits = New DevExpress.XtraBars.Bar()
        Me.tsCreditsEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dgCredits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVendors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.btnApply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowClosed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowClosed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEmployees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOtherPayees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOtherPayees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgCredits
        '
        Me.dgCredits.AllowUserToAddRows = False
        Me.dgCredits.AllowUserToDeleteRows = False
        Me.dgCredits.AllowUserToResizeRows = False
        Me.dgCredits.BackgroundColor = System.Drawing.Color.White
        Me.dgCredits.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgCredits.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(202, 203, 211)
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(32, 31, 53)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgCredits.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgCredits.ColumnHeadersHeight = 22
        Me.dgCredits.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelected, Me.colAmountToApply, Me.colClient, Me.colVendor, Me.colDescription, Me.colAmount, Me.colAppliedAmount, Me.colMemoDate, Me.colRefNum, Me.colGLAccount, Me.colGLPosted, Me.colGLPostDate, Me.colFill})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(32, 31, 53)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(226, 234, 253)
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(32, 31, 53)
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgCredits.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgCredits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgCredits.EnableHeadersVisualStyles = False
        Me.dgCredits.GridColor = System.Drawing.Color.FromArgb(217, 218, 224)
        Me.dgCredits.Location = New System.Drawing.Point(0, 30)
        Me.dgCredits.Name = "dgCredits"
        Me.dgCredits.ReadOnly = True
        Me.dgCredits.RowHeadersVisible = False
        Me.dgCredits.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgCredits.Size = New System.Drawing.Size(758, 447)
        Me.dgCredits.TabIndex = 0
        '
        'colSelected
        '
        Me.colSelected.HeaderText = ""
        Me.colSelected.MinimumWidth = 32
        Me.colSelected.Name = "colSelected"
        Me.colSelected.ReadOnly = True
        Me.colSelected.Visible = False
        Me.colSelected.Width = 32
        '
        'colAmountToApply
        '
        Me.colAmountToApply.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAmountToApply.HeaderText = "Amount to Apply"
        Me.colAmountToApply.Name = "colAmountToApply"
        Me.colAmountToApply.ReadOnly = True
        Me.colAmountToApply.Visible = False
        Me.colAmountToApply.Width = 112
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Width = 58
        '
        'colVendor
        '
        Me.colVendor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colVendor.HeaderText = "Payee"
        Me.colVendor.Name = "colVendor"
        Me.colVendor.ReadOnly = True
        Me.colVendor.Width = 61
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.Width = 84
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Width = 68
        '
        'colAppliedAmount
        '
        Me.colAppliedAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAppliedAmount.HeaderText = "Applied Amount"
        Me.colAppliedAmount.Name = "colAppliedAmount"
        Me.colAppliedAmount.ReadOnly = True
        Me.colAppliedAmount.Width = 106
        '
        'colMemoDate
        '
        Me.colMemoDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colMemoDate.HeaderText = "Credit Date"
        Me.colMemoDate.Name = "colMemoDate"
        Me.colMemoDate.ReadOnly = True
        Me.colMemoDate.Width = 86
        '
        'colRefNum
        '
        Me.colRefNum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colRefNum.HeaderText = "Ref #"
        Me.colRefNum.Name = "colRefNum"
        Me.colRefNum.ReadOnly = True
        Me.colRefNum.Width = 59
        '
        'colGLAccount
        '
        Me.colGLAccount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLAccount.HeaderText = "Expense GL Account"
        Me.colGLAccount.Name = "colGLAccount"
        Me.colGLAccount.ReadOnly = True
        Me.colGLAccount.Width = 129
        '
        'colGLPosted
        '
        Me.colGLPosted.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLPosted.HeaderText = "Posted to GL"
        Me.colGLPosted.Name = "colGLPosted"
        Me.colGLPosted.ReadOnly = True
        Me.colGLPosted.Width = 73
        '
        'colGLPostDate
        '
        Me.colGLPostDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLPostDate.HeaderText = "GL Post Date"
        Me.colGLPostDate.Name = "colGLPostDate"
        Me.colGLPostDate.ReadOnly = True
        Me.colGLPostDate.Width = 93
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'cmbClients
        '
        Me.cmbClients.AutoCompleteCustomSource = resources.GetObject("cmbClients.AutoCompleteCustomSource")
        Me.cmbClients.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbClients.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbClients.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbClients.DropDownWidth = 0
        Me.cmbClients.DroppedDown = False
        Me.cmbClients.FormattingEnabled = False
        Me.cmbClients.Location = New System.Drawing.Point(12, 25)
        Me.cmbClients.MaxDropDownItems = 7
        Me.cmbClients.Name = "cmbClients"
        Me.cmbClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbClients.Size = New System.Drawing.Size(369, 20)
        Me.cmbClients.Sorted = False
        Me.cmbClients.TabIndex = 1
        '
        'cmbVendors
        '
        Me.cmbVendors.AutoCompleteCustomSource = resources.GetObject("cmbVendors.AutoCompleteCustomSource")
        Me.cmbVendors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbVendors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbVendors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbVendors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbVendors.DropDownWidth = 0
        Me.cmbVendors.DroppedDown = False
        Me.cmbVendors.FormattingEnabled = False
        Me.cmbVendors.Location = New System.Drawing.Point(403, 25)
        Me.cmbVendors.MaxDropDownItems = 7
        Me.cmbVendors.Name = "cmbVendors"
        Me.cmbVendors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbVendors.Size = New System.Drawing.Size(369, 20)
        Me.cmbVendors.Sorted = False
        Me.cmbVendors.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Client"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.dgCredits)
        Me.Panel1.Controls.Add(Me.tsCreditsContainer)
        Me.Panel1.Location = New System.Drawing.Point(12, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(758, 477)
        Me.Panel1.TabIndex = 5
        '
        'tsCreditsContainer
        '
        Me.tsCreditsContainer.CausesValidation = False
        Me.tsCreditsContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsCreditsContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsCreditsContainer.Name = "tsCreditsContainer"
        Me.tsCreditsContainer.Size = New System.Drawing.Size(758, 30)
        Me.tsCreditsContainer.Text = "StandaloneBarDockControl1"
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApply.ImageIndex = 0
        Me.btnApply.ImageKey = ""
        Me.btnApply.ImageList = Me.ImageList1
        Me.btnApply.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnApply.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnApply.Location = New System.Drawing.Point(580, 549)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(110, 27)
        Me.btnApply.TabIndex = 39
        Me.btnApply.Text = " Apply Credits"
        Me.btnApply.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApply.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApply.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnApply.UseVisualStyleBackColor = False
        Me.btnApply.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ClosePreviewHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 1
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(696, 549)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 40
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'chkShowClosed
        '
        Me.chkShowClosed.AutoCheck = False
        Me.chkShowClosed.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowClosed.Location = New System.Drawing.Point(14, 549)
        Me.chkShowClosed.Name = "chkShowClosed"
        Me.chkShowClosed.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowClosed.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowClosed.Properties.Caption = "Show fully applied credits."
        Me.chkShowClosed.Size = New System.Drawing.Size(162, 19)
        Me.chkShowClosed.TabIndex = 42
        Me.chkShowClosed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowClosed.UseVisualStyleBackColor = False
        '
        'rdoVendors
        '
        Me.rdoVendors.AutoSize = True
        Me.rdoVendors.BackColor = System.Drawing.Color.Transparent
        Me.rdoVendors.Checked = True
        Me.rdoVendors.Location = New System.Drawing.Point(403, 6)
        Me.rdoVendors.Name = "rdoVendors"
        Me.rdoVendors.Size = New System.Drawing.Size(64, 17)
        Me.rdoVendors.TabIndex = 43
        Me.rdoVendors.TabStop = True
        Me.rdoVendors.Text = "Vendors"
        Me.rdoVendors.UseVisualStyleBackColor = False
        '
        'rdoEmployees
        '
        Me.rdoEmployees.AutoSize = True
        Me.rdoEmployees.BackColor = System.Drawing.Color.Transparent
        Me.rdoEmployees.Location = New System.Drawing.Point(494, 6)
        Me.rdoEmployees.Name = "rdoEmployees"
        Me.rdoEmployees.Size = New System.Drawing.Size(76, 17)
        Me.rdoEmployees.TabIndex = 44
        Me.rdoEmployees.Text = "Employees"
        Me.rdoEmployees.UseVisualStyleBackColor = False
        '
        'rdoOtherpayess
        '
        Me.rdoOtherpayess.AutoSize = True
        Me.rdoOtherpayess.BackColor = System.Drawing.Color.Transparent
        Me.rdoOtherpayess.Location = New System.Drawing.Point(592, 6)
        Me.rdoOtherpayess.Name = "rdoOtherpayess"
        Me.rdoOtherpayess.Size = New System.Drawing.Size(91, 17)
        Me.rdoOtherpayess.TabIndex = 45
        Me.rdoOtherpayess.Text = "Other Payees"
        Me.rdoOtherpayess.UseVisualStyleBackColor = False
        '
        'cmbEmployees
        '
        Me.cmbEmployees.AutoCompleteCustomSource = resources.GetObject("cmbEmployees.AutoCompleteCustomSource")
        Me.cmbEmployees.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbEmployees.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbEmployees.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbEmployees.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbEmployees.DropDownWidth = 0
        Me.cmbEmployees.DroppedDown = False
        Me.cmbEmployees.FormattingEnabled = False
        Me.cmbEmployees.Location = New System.Drawing.Point(403, 25)
        Me.cmbEmployees.MaxDropDownItems = 7
        Me.cmbEmployees.Name = "cmbEmployees"
        Me.cmbEmployees.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbEmployees.Size = New System.Drawing.Size(369, 20)
        Me.cmbEmployees.Sorted = False
        Me.cmbEmployees.TabIndex = 46
        '
        'cmbOtherPayees
        '
        Me.cmbOtherPayees.AutoCompleteCustomSource = resources.GetObject("cmbOtherPayees.AutoCompleteCustomSource")
        Me.cmbOtherPayees.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbOtherPayees.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbOtherPayees.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbOtherPayees.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbOtherPayees.DropDownWidth = 0
        Me.cmbOtherPayees.DroppedDown = False
        Me.cmbOtherPayees.FormattingEnabled = False
        Me.cmbOtherPayees.Location = New System.Drawing.Point(403, 25)
        Me.cmbOtherPayees.MaxDropDownItems = 7
        Me.cmbOtherPayees.Name = "cmbOtherPayees"
        Me.cmbOtherPayees.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOtherPayees.Size = New System.Drawing.Size(369, 20)
        Me.cmbOtherPayees.Sorted = False
        Me.cmbOtherPayees.TabIndex = 47
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsCredits})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsCreditsContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsCreditsEdit})
        Me.barMain.MaxItemId = 3
        '
        'tsCredits
        '
        Me.tsCredits.BarName = "Tools"
        Me.tsCredits.DockCol = 0
        Me.tsCredits.DockRow = 0
        Me.tsCredits.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsCredits.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsCreditsEdit)})
        Me.tsCredits.OptionsBar.AllowQuickCustomization = False
        Me.tsCredits.OptionsBar.DisableClose = True
        Me.tsCredits.OptionsBar.DisableCustomization = True
        Me.tsCredits.OptionsBar.DrawDragBorder = False
        Me.tsCredits.OptionsBar.UseWholeRow = True
        Me.tsCredits.StandaloneBarDockControl = Me.tsCreditsContainer
        Me.tsCredits.Text = "Tools"
        '
        'tsCreditsEdit
        '
        Me.tsCreditsEdit.Caption = "View Credit"
        Me.tsCreditsEdit.Id = 0
        Me.tsCreditsEdit.ImageUri.Uri = "Find"
        Me.tsCreditsEdit.Name = "tsCreditsEdit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(782, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 588)
        Me.barDockControlBottom.Size = New System.Drawing.Size(782, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 588)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(782, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 588)
        '
        'frmVendorCredits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(782, 588)
        Me.Controls.Add(Me.rdoOtherpayess)
        Me.Controls.Add(Me.rdoEmployees)
        Me.Controls.Add(Me.rdoVendors)
        Me.Controls.Add(Me.chkShowClosed)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbVendors)
        Me.Controls.Add(Me.cmbClients)
        Me.Controls.Add(Me.cmbOtherPayees)
        Me.Controls.Add(Me.cmbEmployees)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmVendorCredits"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Vendor Credits"
        CType(Me.dgCredits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVendors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVendors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnApply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowClosed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowClosed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEmployees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOtherPayees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOtherPayees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents cmbClients As ControlsLib.BMComboBox
    Private WithEvents cmbVendors As ControlsLib.BMComboBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents btnApply As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnClose As ControlsLib.DJButton
    Private WithEvents chkShowClosed As ControlsLib.TGCheckBox
    Private WithEvents cmbOtherPayees As ControlsLib.BMComboBox
    Private WithEvents rdoVendors As System.Windows.Forms.RadioButton
    Private WithEvents rdoEmployees As System.Windows.Forms.RadioButton
    Private WithEvents rdoOtherpayess As System.Windows.Forms.RadioButton
    Private WithEvents cmbEmployees As ControlsLib.BMComboBox
    Private WithEvents colSelected As DataGridViewCheckBoxColumn
    Private WithEvents colAmountToApply As DataGridViewTextBoxColumn
    Private WithEvents colClient As DataGridViewTextBoxColumn
    Private WithEvents colVendor As DataGridViewTextBoxColumn
    Private WithEvents colDescription As DataGridViewTextBoxColumn
    Private WithEvents colAmount As DataGridViewTextBoxColumn
    Private WithEvents colAppliedAmount As DataGridViewTextBoxColumn
    Private WithEvents colMemoDate As DataGridViewTextBoxColumn
    Private WithEvents colRefNum As DataGridViewTextBoxColumn
    Private WithEvents colGLAccount As DataGridViewTextBoxColumn
    Private WithEvents colGLPosted As DataGridViewCheckBoxColumn
    Private WithEvents colGLPostDate As DataGridViewTextBoxColumn
    Private WithEvents colFill As DataGridViewTextBoxColumn
    Private WithEvents dgCredits As ControlsLib.DJWindowsDataGridView
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsCredits As DevExpress.XtraBars.Bar
    Friend WithEvents tsCreditsEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsCreditsContainer As DevExpress.XtraBars.StandaloneBarDockControl
End Class
