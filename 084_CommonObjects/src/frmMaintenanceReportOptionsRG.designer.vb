<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMaintenanceReportOptionsRG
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaintenanceReportOptionsRG))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rLastActionDate = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rCreated = New System.Windows.Forms.RadioButton()
        Me.rStatus = New System.Windows.Forms.RadioButton()
        Me.LabelSortOrder = New System.Windows.Forms.Label()
        Me.cmBoxSortOrder = New ControlsLib.BMComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkPrint = New ControlsLib.TGCheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkBypassed = New ControlsLib.TGCheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbMaintInvoice = New ControlsLib.BMComboBox()
        Me.lblInvoiced = New System.Windows.Forms.Label()
        Me.cmbAssignedTo = New ControlsLib.BMComboBox()
        Me.lblAssignedTo = New System.Windows.Forms.Label()
        Me.cboItems = New ControlsLib.BMComboBox()
        Me.lblItem = New System.Windows.Forms.Label()
        Me.cboCategories = New ControlsLib.BMComboBox()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.cboInspectors = New ControlsLib.BMComboBox()
        Me.lblInspectors = New System.Windows.Forms.Label()
        Me.cboVendors = New ControlsLib.BMComboBox()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkShowNonBoardOK = New ControlsLib.TGCheckBox()
        Me.chkShowRequired = New ControlsLib.TGCheckBox()
        Me.chkShowLatestAction = New ControlsLib.TGCheckBox()
        Me.chkIncludePictures = New ControlsLib.TGCheckBox()
        Me.btnOK = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.rSelected = New System.Windows.Forms.RadioButton()
        Me.rAll = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.chkServiceRequests = New ControlsLib.TGCheckBox()
        Me.chkMonitoredItems = New ControlsLib.TGCheckBox()
        Me.chkClosed = New ControlsLib.TGCheckBox()
        Me.chkPastDue = New ControlsLib.TGCheckBox()
        Me.chkOpen = New ControlsLib.TGCheckBox()
        Me.chkIgnoreDateRange = New ControlsLib.TGCheckBox()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.cmBoxSortOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmBoxSortOrder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.chkPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBypassed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBypassed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMaintInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMaintInvoice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAssignedTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAssignedTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInspectors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInspectors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVendors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowNonBoardOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowNonBoardOK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowRequired.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowLatestAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowLatestAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePictures, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePictures.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.chkServiceRequests, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkServiceRequests.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMonitoredItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMonitoredItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClosed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClosed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPastDue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPastDue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIgnoreDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIgnoreDateRange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.rLastActionDate)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.rCreated)
        Me.Panel1.Controls.Add(Me.rStatus)
        Me.Panel1.Controls.Add(Me.LabelSortOrder)
        Me.Panel1.Controls.Add(Me.cmBoxSortOrder)
        Me.Panel1.Location = New System.Drawing.Point(12, 217)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(277, 123)
        Me.Panel1.TabIndex = 54
        '
        'rLastActionDate
        '
        Me.rLastActionDate.AutoSize = True
        Me.rLastActionDate.Location = New System.Drawing.Point(7, 61)
        Me.rLastActionDate.Name = "rLastActionDate"
        Me.rLastActionDate.Size = New System.Drawing.Size(104, 17)
        Me.rLastActionDate.TabIndex = 3
        Me.rLastActionDate.Text = "Last Action Date"
        Me.rLastActionDate.UseVisualStyleBackColor = False
        Me.rLastActionDate.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Date Selection Parameter"
        '
        'rCreated
        '
        Me.rCreated.AutoSize = True
        Me.rCreated.Location = New System.Drawing.Point(7, 42)
        Me.rCreated.Name = "rCreated"
        Me.rCreated.Size = New System.Drawing.Size(137, 17)
        Me.rCreated.TabIndex = 1
        Me.rCreated.Text = "Date issue was created"
        Me.rCreated.UseVisualStyleBackColor = False
        '
        'rStatus
        '
        Me.rStatus.AutoSize = True
        Me.rStatus.Checked = True
        Me.rStatus.Location = New System.Drawing.Point(7, 23)
        Me.rStatus.Name = "rStatus"
        Me.rStatus.Size = New System.Drawing.Size(124, 17)
        Me.rStatus.TabIndex = 0
        Me.rStatus.TabStop = True
        Me.rStatus.Text = "Date of latest status"
        Me.rStatus.UseVisualStyleBackColor = False
        '
        'LabelSortOrder
        '
        Me.LabelSortOrder.AutoSize = True
        Me.LabelSortOrder.Location = New System.Drawing.Point(7, 78)
        Me.LabelSortOrder.Name = "LabelSortOrder"
        Me.LabelSortOrder.Size = New System.Drawing.Size(62, 13)
        Me.LabelSortOrder.TabIndex = 200
        Me.LabelSortOrder.Text = "Sort Order:"
        '
        'cmBoxSortOrder
        '
        Me.cmBoxSortOrder.AutoCompleteCustomSource = resources.GetObject("cmBoxSortOrder.AutoCompleteCustomSource")
        Me.cmBoxSortOrder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmBoxSortOrder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmBoxSortOrder.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmBoxSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmBoxSortOrder.DropDownWidth = 0
        Me.cmBoxSortOrder.DroppedDown = False
        Me.cmBoxSortOrder.FormattingEnabled = False
        Me.cmBoxSortOrder.Location = New System.Drawing.Point(75, 75)
        Me.cmBoxSortOrder.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmBoxSortOrder.MaxDropDownItems = 10
        Me.cmBoxSortOrder.Name = "cmBoxSortOrder"
        Me.cmBoxSortOrder.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmBoxSortOrder.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmBoxSortOrder.Properties.DropDownRows = 10
        Me.cmBoxSortOrder.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmBoxSortOrder.Size = New System.Drawing.Size(129, 20)
        Me.cmBoxSortOrder.Sorted = False
        Me.cmBoxSortOrder.TabIndex = 201
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.chkPrint)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.chkBypassed)
        Me.Panel2.Location = New System.Drawing.Point(295, 217)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(302, 123)
        Me.Panel2.TabIndex = 59
        '
        'chkPrint
        '
        Me.chkPrint.AutoCheck = False
        Me.chkPrint.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrint.Location = New System.Drawing.Point(3, 25)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrint.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrint.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrint.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrint.Properties.Caption = "Awaiting Printing"
        Me.chkPrint.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrint.Size = New System.Drawing.Size(104, 20)
        Me.chkPrint.TabIndex = 10
        Me.chkPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrint.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(1, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Other Options:"
        '
        'chkBypassed
        '
        Me.chkBypassed.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBypassed.AutoCheck = False
        Me.chkBypassed.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBypassed.Location = New System.Drawing.Point(3, 41)
        Me.chkBypassed.Name = "chkBypassed"
        Me.chkBypassed.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBypassed.Properties.Appearance.Options.UseBackColor = True
        Me.chkBypassed.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBypassed.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBypassed.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkBypassed.Properties.AutoHeight = False
        Me.chkBypassed.Properties.Caption = "Show only issues where default notification process was bypassed by the inspector"
        Me.chkBypassed.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBypassed.Size = New System.Drawing.Size(295, 74)
        Me.chkBypassed.TabIndex = 9
        Me.chkBypassed.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBypassed.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(14, 343)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 13)
        Me.Label6.TabIndex = 85
        Me.Label6.Text = "Miscellaneous Filter:"
        '
        'cmbMaintInvoice
        '
        Me.cmbMaintInvoice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbMaintInvoice.AutoCompleteCustomSource = resources.GetObject("cmbMaintInvoice.AutoCompleteCustomSource")
        Me.cmbMaintInvoice.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbMaintInvoice.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbMaintInvoice.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbMaintInvoice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMaintInvoice.DropDownWidth = 0
        Me.cmbMaintInvoice.DroppedDown = False
        Me.cmbMaintInvoice.FormattingEnabled = False
        Me.cmbMaintInvoice.Location = New System.Drawing.Point(300, 467)
        Me.cmbMaintInvoice.MaxDropDownItems = 7
        Me.cmbMaintInvoice.Name = "cmbMaintInvoice"
        Me.cmbMaintInvoice.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMaintInvoice.Size = New System.Drawing.Size(297, 20)
        Me.cmbMaintInvoice.Sorted = False
        Me.cmbMaintInvoice.TabIndex = 83
        '
        'lblInvoiced
        '
        Me.lblInvoiced.AutoSize = True
        Me.lblInvoiced.BackColor = System.Drawing.Color.Transparent
        Me.lblInvoiced.Location = New System.Drawing.Point(297, 451)
        Me.lblInvoiced.Name = "lblInvoiced"
        Me.lblInvoiced.Size = New System.Drawing.Size(126, 13)
        Me.lblInvoiced.TabIndex = 84
        Me.lblInvoiced.Text = "Maintenance Co. Invoice"
        '
        'cmbAssignedTo
        '
        Me.cmbAssignedTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAssignedTo.AutoCompleteCustomSource = resources.GetObject("cmbAssignedTo.AutoCompleteCustomSource")
        Me.cmbAssignedTo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbAssignedTo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbAssignedTo.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbAssignedTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAssignedTo.DropDownWidth = 0
        Me.cmbAssignedTo.DroppedDown = False
        Me.cmbAssignedTo.FormattingEnabled = False
        Me.cmbAssignedTo.Location = New System.Drawing.Point(299, 424)
        Me.cmbAssignedTo.MaxDropDownItems = 7
        Me.cmbAssignedTo.Name = "cmbAssignedTo"
        Me.cmbAssignedTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAssignedTo.Size = New System.Drawing.Size(298, 20)
        Me.cmbAssignedTo.Sorted = False
        Me.cmbAssignedTo.TabIndex = 81
        '
        'lblAssignedTo
        '
        Me.lblAssignedTo.AutoSize = True
        Me.lblAssignedTo.BackColor = System.Drawing.Color.Transparent
        Me.lblAssignedTo.Location = New System.Drawing.Point(298, 408)
        Me.lblAssignedTo.Name = "lblAssignedTo"
        Me.lblAssignedTo.Size = New System.Drawing.Size(69, 13)
        Me.lblAssignedTo.TabIndex = 82
        Me.lblAssignedTo.Text = "Assigned To:"
        '
        'cboItems
        '
        Me.cboItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboItems.AutoCompleteCustomSource = resources.GetObject("cboItems.AutoCompleteCustomSource")
        Me.cboItems.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboItems.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboItems.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItems.DropDownWidth = 0
        Me.cboItems.DroppedDown = False
        Me.cboItems.Enabled = False
        Me.cboItems.FormattingEnabled = False
        Me.cboItems.Location = New System.Drawing.Point(298, 382)
        Me.cboItems.MaxDropDownItems = 7
        Me.cboItems.Name = "cboItems"
        Me.cboItems.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboItems.Size = New System.Drawing.Size(299, 20)
        Me.cboItems.Sorted = False
        Me.cboItems.TabIndex = 79
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.BackColor = System.Drawing.Color.Transparent
        Me.lblItem.Location = New System.Drawing.Point(297, 366)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(33, 13)
        Me.lblItem.TabIndex = 80
        Me.lblItem.Text = "Item:"
        '
        'cboCategories
        '
        Me.cboCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCategories.AutoCompleteCustomSource = resources.GetObject("cboCategories.AutoCompleteCustomSource")
        Me.cboCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategories.DropDownWidth = 0
        Me.cboCategories.DroppedDown = False
        Me.cboCategories.FormattingEnabled = False
        Me.cboCategories.Location = New System.Drawing.Point(14, 466)
        Me.cboCategories.MaxDropDownItems = 7
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCategories.Size = New System.Drawing.Size(275, 20)
        Me.cboCategories.Sorted = False
        Me.cboCategories.TabIndex = 77
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Location = New System.Drawing.Point(13, 450)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(56, 13)
        Me.lblCategory.TabIndex = 78
        Me.lblCategory.Text = "Category:"
        '
        'cboInspectors
        '
        Me.cboInspectors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboInspectors.AutoCompleteCustomSource = resources.GetObject("cboInspectors.AutoCompleteCustomSource")
        Me.cboInspectors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboInspectors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboInspectors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboInspectors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInspectors.DropDownWidth = 0
        Me.cboInspectors.DroppedDown = False
        Me.cboInspectors.FormattingEnabled = False
        Me.cboInspectors.Location = New System.Drawing.Point(14, 382)
        Me.cboInspectors.MaxDropDownItems = 7
        Me.cboInspectors.Name = "cboInspectors"
        Me.cboInspectors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboInspectors.Size = New System.Drawing.Size(275, 20)
        Me.cboInspectors.Sorted = False
        Me.cboInspectors.TabIndex = 75
        '
        'lblInspectors
        '
        Me.lblInspectors.AutoSize = True
        Me.lblInspectors.BackColor = System.Drawing.Color.Transparent
        Me.lblInspectors.Location = New System.Drawing.Point(13, 366)
        Me.lblInspectors.Name = "lblInspectors"
        Me.lblInspectors.Size = New System.Drawing.Size(62, 13)
        Me.lblInspectors.TabIndex = 76
        Me.lblInspectors.Text = "Inspectors:"
        '
        'cboVendors
        '
        Me.cboVendors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVendors.AutoCompleteCustomSource = resources.GetObject("cboVendors.AutoCompleteCustomSource")
        Me.cboVendors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVendors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboVendors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboVendors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVendors.DropDownWidth = 0
        Me.cboVendors.DroppedDown = False
        Me.cboVendors.FormattingEnabled = False
        Me.cboVendors.Location = New System.Drawing.Point(14, 424)
        Me.cboVendors.MaxDropDownItems = 7
        Me.cboVendors.Name = "cboVendors"
        Me.cboVendors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboVendors.Size = New System.Drawing.Size(275, 20)
        Me.cboVendors.Sorted = False
        Me.cboVendors.TabIndex = 73
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.BackColor = System.Drawing.Color.Transparent
        Me.lblVendor.Location = New System.Drawing.Point(13, 408)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(50, 13)
        Me.lblVendor.TabIndex = 74
        Me.lblVendor.Text = "Vendors:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(14, 500)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 90
        Me.Label7.Text = "Log Filter:"
        '
        'chkShowNonBoardOK
        '
        Me.chkShowNonBoardOK.AutoCheck = False
        Me.chkShowNonBoardOK.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowNonBoardOK.Location = New System.Drawing.Point(22, 525)
        Me.chkShowNonBoardOK.Name = "chkShowNonBoardOK"
        Me.chkShowNonBoardOK.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowNonBoardOK.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowNonBoardOK.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowNonBoardOK.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowNonBoardOK.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowNonBoardOK.Properties.AutoHeight = False
        Me.chkShowNonBoardOK.Properties.Caption = "Show Non-Board Member OK Notes"
        Me.chkShowNonBoardOK.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowNonBoardOK.Size = New System.Drawing.Size(268, 17)
        Me.chkShowNonBoardOK.TabIndex = 89
        Me.chkShowNonBoardOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowNonBoardOK.UseVisualStyleBackColor = False
        '
        'chkShowRequired
        '
        Me.chkShowRequired.AutoCheck = False
        Me.chkShowRequired.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowRequired.Location = New System.Drawing.Point(22, 594)
        Me.chkShowRequired.Name = "chkShowRequired"
        Me.chkShowRequired.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowRequired.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowRequired.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowRequired.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowRequired.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowRequired.Properties.AutoHeight = False
        Me.chkShowRequired.Properties.Caption = "Show Required Action"
        Me.chkShowRequired.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowRequired.Size = New System.Drawing.Size(141, 17)
        Me.chkShowRequired.TabIndex = 88
        Me.chkShowRequired.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowRequired.UseVisualStyleBackColor = False
        '
        'chkShowLatestAction
        '
        Me.chkShowLatestAction.AutoCheck = False
        Me.chkShowLatestAction.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowLatestAction.Location = New System.Drawing.Point(22, 571)
        Me.chkShowLatestAction.Name = "chkShowLatestAction"
        Me.chkShowLatestAction.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowLatestAction.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowLatestAction.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowLatestAction.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowLatestAction.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowLatestAction.Properties.AutoHeight = False
        Me.chkShowLatestAction.Properties.Caption = "Show only latest action"
        Me.chkShowLatestAction.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowLatestAction.Size = New System.Drawing.Size(146, 17)
        Me.chkShowLatestAction.TabIndex = 87
        Me.chkShowLatestAction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowLatestAction.UseVisualStyleBackColor = False
        '
        'chkIncludePictures
        '
        Me.chkIncludePictures.AutoCheck = False
        Me.chkIncludePictures.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePictures.Location = New System.Drawing.Point(22, 548)
        Me.chkIncludePictures.Name = "chkIncludePictures"
        Me.chkIncludePictures.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePictures.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludePictures.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludePictures.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePictures.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludePictures.Properties.AutoHeight = False
        Me.chkIncludePictures.Properties.Caption = "Include pictures"
        Me.chkIncludePictures.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePictures.Size = New System.Drawing.Size(108, 17)
        Me.chkIncludePictures.TabIndex = 86
        Me.chkIncludePictures.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePictures.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(484, 613)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 91
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(533, 613)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 92
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'rSelected
        '
        Me.rSelected.AutoSize = True
        Me.rSelected.BackColor = System.Drawing.Color.Transparent
        Me.rSelected.Location = New System.Drawing.Point(4, 39)
        Me.rSelected.Name = "rSelected"
        Me.rSelected.Size = New System.Drawing.Size(111, 17)
        Me.rSelected.TabIndex = 61
        Me.rSelected.Text = "Selected Statuses"
        Me.rSelected.UseVisualStyleBackColor = False
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.BackColor = System.Drawing.Color.Transparent
        Me.rAll.Checked = True
        Me.rAll.Location = New System.Drawing.Point(4, 22)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(81, 17)
        Me.rAll.TabIndex = 60
        Me.rAll.TabStop = True
        Me.rAll.Text = "All Statuses"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.rSelected)
        Me.Panel3.Controls.Add(Me.rAll)
        Me.Panel3.Controls.Add(Me.pnlMain)
        Me.Panel3.Location = New System.Drawing.Point(12, 12)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(277, 184)
        Me.Panel3.TabIndex = 93
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(1, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 63
        Me.Label5.Text = "Status Filter:"
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Transparent
        Me.pnlMain.Controls.Add(Me.chkServiceRequests)
        Me.pnlMain.Controls.Add(Me.chkMonitoredItems)
        Me.pnlMain.Controls.Add(Me.chkClosed)
        Me.pnlMain.Controls.Add(Me.chkPastDue)
        Me.pnlMain.Controls.Add(Me.chkOpen)
        Me.pnlMain.Enabled = False
        Me.pnlMain.Location = New System.Drawing.Point(24, 61)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(150, 117)
        Me.pnlMain.TabIndex = 62
        '
        'chkServiceRequests
        '
        Me.chkServiceRequests.AutoCheck = False
        Me.chkServiceRequests.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkServiceRequests.Location = New System.Drawing.Point(3, 72)
        Me.chkServiceRequests.Name = "chkServiceRequests"
        Me.chkServiceRequests.Properties.Appearance.Options.UseTextOptions = True
        Me.chkServiceRequests.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkServiceRequests.Properties.Caption = "Service Requests"
        Me.chkServiceRequests.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkServiceRequests.Size = New System.Drawing.Size(110, 20)
        Me.chkServiceRequests.TabIndex = 6
        Me.chkServiceRequests.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkServiceRequests.UseVisualStyleBackColor = False
        '
        'chkMonitoredItems
        '
        Me.chkMonitoredItems.AutoCheck = False
        Me.chkMonitoredItems.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMonitoredItems.Location = New System.Drawing.Point(3, 49)
        Me.chkMonitoredItems.Name = "chkMonitoredItems"
        Me.chkMonitoredItems.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMonitoredItems.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMonitoredItems.Properties.Caption = "Monitored Items"
        Me.chkMonitoredItems.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMonitoredItems.Size = New System.Drawing.Size(101, 20)
        Me.chkMonitoredItems.TabIndex = 5
        Me.chkMonitoredItems.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMonitoredItems.UseVisualStyleBackColor = False
        '
        'chkClosed
        '
        Me.chkClosed.AutoCheck = False
        Me.chkClosed.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClosed.Location = New System.Drawing.Point(3, 95)
        Me.chkClosed.Name = "chkClosed"
        Me.chkClosed.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClosed.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClosed.Properties.Caption = "Closed Issues"
        Me.chkClosed.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClosed.Size = New System.Drawing.Size(106, 20)
        Me.chkClosed.TabIndex = 7
        Me.chkClosed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClosed.UseVisualStyleBackColor = False
        '
        'chkPastDue
        '
        Me.chkPastDue.AutoCheck = False
        Me.chkPastDue.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPastDue.Location = New System.Drawing.Point(3, 26)
        Me.chkPastDue.Name = "chkPastDue"
        Me.chkPastDue.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPastDue.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPastDue.Properties.Caption = "Past Due Issues"
        Me.chkPastDue.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPastDue.Size = New System.Drawing.Size(118, 20)
        Me.chkPastDue.TabIndex = 4
        Me.chkPastDue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPastDue.UseVisualStyleBackColor = False
        '
        'chkOpen
        '
        Me.chkOpen.AutoCheck = False
        Me.chkOpen.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOpen.Location = New System.Drawing.Point(3, 3)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOpen.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOpen.Properties.Caption = "Open Issues"
        Me.chkOpen.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOpen.Size = New System.Drawing.Size(100, 20)
        Me.chkOpen.TabIndex = 3
        Me.chkOpen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOpen.UseVisualStyleBackColor = False
        '
        'chkIgnoreDateRange
        '
        Me.chkIgnoreDateRange.AutoCheck = False
        Me.chkIgnoreDateRange.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIgnoreDateRange.Location = New System.Drawing.Point(296, 32)
        Me.chkIgnoreDateRange.Name = "chkIgnoreDateRange"
        Me.chkIgnoreDateRange.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoreDateRange.Properties.Appearance.Options.UseBackColor = True
        Me.chkIgnoreDateRange.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIgnoreDateRange.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIgnoreDateRange.Properties.Caption = "Select All - Ignore Report Group Date Range"
        Me.chkIgnoreDateRange.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIgnoreDateRange.Size = New System.Drawing.Size(257, 20)
        Me.chkIgnoreDateRange.TabIndex = 101
        Me.chkIgnoreDateRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIgnoreDateRange.UseVisualStyleBackColor = False
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(296, 12)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(30, 13)
        Me.lblDate.TabIndex = 100
        Me.lblDate.Text = "Date"
        '
        'frmMaintenanceReportOptionsRG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(603, 648)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chkShowNonBoardOK)
        Me.Controls.Add(Me.chkShowRequired)
        Me.Controls.Add(Me.chkShowLatestAction)
        Me.Controls.Add(Me.chkIncludePictures)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbMaintInvoice)
        Me.Controls.Add(Me.lblInvoiced)
        Me.Controls.Add(Me.cmbAssignedTo)
        Me.Controls.Add(Me.lblAssignedTo)
        Me.Controls.Add(Me.cboItems)
        Me.Controls.Add(Me.lblItem)
        Me.Controls.Add(Me.cboCategories)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.cboInspectors)
        Me.Controls.Add(Me.lblInspectors)
        Me.Controls.Add(Me.cboVendors)
        Me.Controls.Add(Me.lblVendor)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.chkIgnoreDateRange)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintenanceReportOptionsRG"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report Options"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cmBoxSortOrder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmBoxSortOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBypassed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBypassed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMaintInvoice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMaintInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAssignedTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAssignedTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInspectors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInspectors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVendors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVendors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowNonBoardOK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowNonBoardOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowRequired.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowLatestAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowLatestAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePictures.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePictures, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.chkServiceRequests.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkServiceRequests, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMonitoredItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMonitoredItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClosed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClosed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPastDue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPastDue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIgnoreDateRange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIgnoreDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rLastActionDate As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rCreated As System.Windows.Forms.RadioButton
    Friend WithEvents rStatus As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkBypassed As ControlsLib.TGCheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents cmbMaintInvoice As ControlsLib.BMComboBox
    Private WithEvents lblInvoiced As System.Windows.Forms.Label
    Private WithEvents cmbAssignedTo As ControlsLib.BMComboBox
    Private WithEvents lblAssignedTo As System.Windows.Forms.Label
    Private WithEvents cboItems As ControlsLib.BMComboBox
    Private WithEvents lblItem As System.Windows.Forms.Label
    Private WithEvents cboCategories As ControlsLib.BMComboBox
    Private WithEvents lblCategory As System.Windows.Forms.Label
    Private WithEvents cboInspectors As ControlsLib.BMComboBox
    Private WithEvents lblInspectors As System.Windows.Forms.Label
    Private WithEvents cboVendors As ControlsLib.BMComboBox
    Private WithEvents lblVendor As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents chkShowNonBoardOK As ControlsLib.TGCheckBox
    Private WithEvents chkShowRequired As ControlsLib.TGCheckBox
    Private WithEvents chkShowLatestAction As ControlsLib.TGCheckBox
    Private WithEvents chkIncludePictures As ControlsLib.TGCheckBox
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents rSelected As System.Windows.Forms.RadioButton
    Friend WithEvents rAll As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents chkServiceRequests As ControlsLib.TGCheckBox
    Friend WithEvents chkMonitoredItems As ControlsLib.TGCheckBox
    Friend WithEvents chkClosed As ControlsLib.TGCheckBox
    Friend WithEvents chkPastDue As ControlsLib.TGCheckBox
    Friend WithEvents chkOpen As ControlsLib.TGCheckBox
    Friend WithEvents chkIgnoreDateRange As ControlsLib.TGCheckBox
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents chkPrint As ControlsLib.TGCheckBox
    Friend WithEvents cmBoxSortOrder As ControlsLib.BMComboBox
    Friend WithEvents LabelSortOrder As System.Windows.Forms.Label
End Class
