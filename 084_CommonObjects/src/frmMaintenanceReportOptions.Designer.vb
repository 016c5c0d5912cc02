Imports ControlsLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMaintenanceReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaintenanceReportOptions))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rLastActionDate = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rCreated = New System.Windows.Forms.RadioButton()
        Me.rStatus = New System.Windows.Forms.RadioButton()
        Me.cboSortOrder = New ControlsLib.BMComboBox()
        Me.LabelSortOrder = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rdBetween = New System.Windows.Forms.RadioButton()
        Me.rdSince = New System.Windows.Forms.RadioButton()
        Me.rdToday = New System.Windows.Forms.RadioButton()
        Me.rdLastYear = New System.Windows.Forms.RadioButton()
        Me.rdThisYear = New System.Windows.Forms.RadioButton()
        Me.rdLastQuarter = New System.Windows.Forms.RadioButton()
        Me.rdThisQuarter = New System.Windows.Forms.RadioButton()
        Me.rdLastMonth = New System.Windows.Forms.RadioButton()
        Me.rdThisMonth = New System.Windows.Forms.RadioButton()
        Me.rdLastWeek = New System.Windows.Forms.RadioButton()
        Me.rdThisWeek = New System.Windows.Forms.RadioButton()
        Me.rdYesterday = New System.Windows.Forms.RadioButton()
        Me.rdAll = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkBypassed = New ControlsLib.TGCheckBox()
        Me.chkPrint = New ControlsLib.TGCheckBox()
        Me.lblInvoiced = New System.Windows.Forms.Label()
        Me.lblAssignedTo = New System.Windows.Forms.Label()
        Me.lblItem = New System.Windows.Forms.Label()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.lblInspectors = New System.Windows.Forms.Label()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkShowNonBoardOK = New ControlsLib.TGCheckBox()
        Me.chkShowRequired = New ControlsLib.TGCheckBox()
        Me.chkShowLatestAction = New ControlsLib.TGCheckBox()
        Me.chkIncludePictures = New ControlsLib.TGCheckBox()
        Me.btnOK = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.cmbMaintInvoice = New ControlsLib.BMComboBox()
        Me.cmbAssignedTo = New ControlsLib.BMComboBox()
        Me.cboItems = New ControlsLib.BMComboBox()
        Me.cboCategories = New ControlsLib.BMComboBox()
        Me.cboInspectors = New ControlsLib.BMComboBox()
        Me.cboVendors = New ControlsLib.BMComboBox()
        Me.dpBetween2 = New ControlsLib.BMDatePicker()
        Me.dpBetween1 = New ControlsLib.BMDatePicker()
        Me.dpSince = New ControlsLib.BMDatePicker()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rSelected = New System.Windows.Forms.RadioButton()
        Me.rAll = New System.Windows.Forms.RadioButton()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.chkServiceRequests = New ControlsLib.TGCheckBox()
        Me.chkMonitoredItems = New ControlsLib.TGCheckBox()
        Me.chkClosed = New ControlsLib.TGCheckBox()
        Me.chkPastDue = New ControlsLib.TGCheckBox()
        Me.chkOpen = New ControlsLib.TGCheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.cboSortOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortOrder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.chkBypassed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBypassed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.dpBetween2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.rLastActionDate)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.rCreated)
        Me.Panel1.Controls.Add(Me.rStatus)
        Me.Panel1.Controls.Add(Me.cboSortOrder)
        Me.Panel1.Controls.Add(Me.LabelSortOrder)
        Me.Panel1.Location = New System.Drawing.Point(10, 197)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(277, 120)
        Me.Panel1.TabIndex = 53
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
        'cboSortOrder
        '
        Me.cboSortOrder.AutoCompleteCustomSource = CType(resources.GetObject("cboSortOrder.AutoCompleteCustomSource"), Object)
        Me.cboSortOrder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSortOrder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSortOrder.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortOrder.DropDownWidth = 0
        Me.cboSortOrder.DroppedDown = False
        Me.cboSortOrder.FormattingEnabled = False
        Me.cboSortOrder.Location = New System.Drawing.Point(70, 74)
        Me.cboSortOrder.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboSortOrder.MaxDropDownItems = 10
        Me.cboSortOrder.Name = "cboSortOrder"
        Me.cboSortOrder.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[False]
        Me.cboSortOrder.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSortOrder.Properties.DropDownRows = 10
        Me.cboSortOrder.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboSortOrder.Size = New System.Drawing.Size(121, 20)
        Me.cboSortOrder.Sorted = False
        Me.cboSortOrder.TabIndex = 201
        '
        'LabelSortOrder
        '
        Me.LabelSortOrder.AutoSize = True
        Me.LabelSortOrder.Location = New System.Drawing.Point(5, 77)
        Me.LabelSortOrder.Name = "LabelSortOrder"
        Me.LabelSortOrder.Size = New System.Drawing.Size(62, 13)
        Me.LabelSortOrder.TabIndex = 200
        Me.LabelSortOrder.Text = "Sort Order:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(179, 161)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "and:"
        '
        'rdBetween
        '
        Me.rdBetween.AutoSize = True
        Me.rdBetween.BackColor = System.Drawing.Color.Transparent
        Me.rdBetween.Location = New System.Drawing.Point(16, 159)
        Me.rdBetween.Name = "rdBetween"
        Me.rdBetween.Size = New System.Drawing.Size(71, 17)
        Me.rdBetween.TabIndex = 49
        Me.rdBetween.Text = "Between:"
        Me.rdBetween.UseVisualStyleBackColor = False
        '
        'rdSince
        '
        Me.rdSince.AutoSize = True
        Me.rdSince.BackColor = System.Drawing.Color.Transparent
        Me.rdSince.Location = New System.Drawing.Point(16, 134)
        Me.rdSince.Name = "rdSince"
        Me.rdSince.Size = New System.Drawing.Size(54, 17)
        Me.rdSince.TabIndex = 47
        Me.rdSince.Text = "Since:"
        Me.rdSince.UseVisualStyleBackColor = False
        '
        'rdToday
        '
        Me.rdToday.AutoSize = True
        Me.rdToday.BackColor = System.Drawing.Color.Transparent
        Me.rdToday.Location = New System.Drawing.Point(16, 42)
        Me.rdToday.Name = "rdToday"
        Me.rdToday.Size = New System.Drawing.Size(55, 17)
        Me.rdToday.TabIndex = 46
        Me.rdToday.TabStop = True
        Me.rdToday.Text = "Today"
        Me.rdToday.UseVisualStyleBackColor = False
        '
        'rdLastYear
        '
        Me.rdLastYear.AutoSize = True
        Me.rdLastYear.BackColor = System.Drawing.Color.Transparent
        Me.rdLastYear.Location = New System.Drawing.Point(118, 110)
        Me.rdLastYear.Name = "rdLastYear"
        Me.rdLastYear.Size = New System.Drawing.Size(70, 17)
        Me.rdLastYear.TabIndex = 45
        Me.rdLastYear.Text = "Last Year"
        Me.rdLastYear.UseVisualStyleBackColor = False
        '
        'rdThisYear
        '
        Me.rdThisYear.AutoSize = True
        Me.rdThisYear.BackColor = System.Drawing.Color.Transparent
        Me.rdThisYear.Location = New System.Drawing.Point(16, 110)
        Me.rdThisYear.Name = "rdThisYear"
        Me.rdThisYear.Size = New System.Drawing.Size(69, 17)
        Me.rdThisYear.TabIndex = 44
        Me.rdThisYear.Text = "This Year"
        Me.rdThisYear.UseVisualStyleBackColor = False
        '
        'rdLastQuarter
        '
        Me.rdLastQuarter.AutoSize = True
        Me.rdLastQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdLastQuarter.Location = New System.Drawing.Point(118, 93)
        Me.rdLastQuarter.Name = "rdLastQuarter"
        Me.rdLastQuarter.Size = New System.Drawing.Size(86, 17)
        Me.rdLastQuarter.TabIndex = 43
        Me.rdLastQuarter.Text = "Last Quarter"
        Me.rdLastQuarter.UseVisualStyleBackColor = False
        '
        'rdThisQuarter
        '
        Me.rdThisQuarter.AutoSize = True
        Me.rdThisQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdThisQuarter.Location = New System.Drawing.Point(16, 93)
        Me.rdThisQuarter.Name = "rdThisQuarter"
        Me.rdThisQuarter.Size = New System.Drawing.Size(85, 17)
        Me.rdThisQuarter.TabIndex = 42
        Me.rdThisQuarter.Text = "This Quarter"
        Me.rdThisQuarter.UseVisualStyleBackColor = False
        '
        'rdLastMonth
        '
        Me.rdLastMonth.AutoSize = True
        Me.rdLastMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdLastMonth.Location = New System.Drawing.Point(118, 76)
        Me.rdLastMonth.Name = "rdLastMonth"
        Me.rdLastMonth.Size = New System.Drawing.Size(78, 17)
        Me.rdLastMonth.TabIndex = 41
        Me.rdLastMonth.Text = "Last Month"
        Me.rdLastMonth.UseVisualStyleBackColor = False
        '
        'rdThisMonth
        '
        Me.rdThisMonth.AutoSize = True
        Me.rdThisMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdThisMonth.Location = New System.Drawing.Point(16, 76)
        Me.rdThisMonth.Name = "rdThisMonth"
        Me.rdThisMonth.Size = New System.Drawing.Size(77, 17)
        Me.rdThisMonth.TabIndex = 40
        Me.rdThisMonth.Text = "This Month"
        Me.rdThisMonth.UseVisualStyleBackColor = False
        '
        'rdLastWeek
        '
        Me.rdLastWeek.AutoSize = True
        Me.rdLastWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdLastWeek.Location = New System.Drawing.Point(118, 59)
        Me.rdLastWeek.Name = "rdLastWeek"
        Me.rdLastWeek.Size = New System.Drawing.Size(75, 17)
        Me.rdLastWeek.TabIndex = 39
        Me.rdLastWeek.Text = "Last Week"
        Me.rdLastWeek.UseVisualStyleBackColor = False
        '
        'rdThisWeek
        '
        Me.rdThisWeek.AutoSize = True
        Me.rdThisWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdThisWeek.Location = New System.Drawing.Point(16, 59)
        Me.rdThisWeek.Name = "rdThisWeek"
        Me.rdThisWeek.Size = New System.Drawing.Size(74, 17)
        Me.rdThisWeek.TabIndex = 38
        Me.rdThisWeek.Text = "This Week"
        Me.rdThisWeek.UseVisualStyleBackColor = False
        '
        'rdYesterday
        '
        Me.rdYesterday.AutoSize = True
        Me.rdYesterday.BackColor = System.Drawing.Color.Transparent
        Me.rdYesterday.Location = New System.Drawing.Point(118, 42)
        Me.rdYesterday.Name = "rdYesterday"
        Me.rdYesterday.Size = New System.Drawing.Size(74, 17)
        Me.rdYesterday.TabIndex = 37
        Me.rdYesterday.Text = "Yesterday"
        Me.rdYesterday.UseVisualStyleBackColor = False
        '
        'rdAll
        '
        Me.rdAll.AutoSize = True
        Me.rdAll.BackColor = System.Drawing.Color.Transparent
        Me.rdAll.Checked = True
        Me.rdAll.Location = New System.Drawing.Point(16, 25)
        Me.rdAll.Name = "rdAll"
        Me.rdAll.Size = New System.Drawing.Size(36, 17)
        Me.rdAll.TabIndex = 36
        Me.rdAll.TabStop = True
        Me.rdAll.Text = "All"
        Me.rdAll.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Date Filter:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.chkBypassed)
        Me.Panel2.Controls.Add(Me.chkPrint)
        Me.Panel2.Location = New System.Drawing.Point(320, 187)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(310, 98)
        Me.Panel2.TabIndex = 58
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
        Me.chkBypassed.Location = New System.Drawing.Point(4, 46)
        Me.chkBypassed.Name = "chkBypassed"
        Me.chkBypassed.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBypassed.Properties.Appearance.Options.UseBackColor = True
        Me.chkBypassed.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBypassed.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBypassed.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkBypassed.Properties.AutoHeight = False
        Me.chkBypassed.Properties.Caption = "Show only issues where default notification process was bypassed by the inspector"
        Me.chkBypassed.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBypassed.Size = New System.Drawing.Size(303, 49)
        Me.chkBypassed.TabIndex = 9
        Me.chkBypassed.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBypassed.UseVisualStyleBackColor = False
        '
        'chkPrint
        '
        Me.chkPrint.AutoCheck = False
        Me.chkPrint.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrint.Location = New System.Drawing.Point(4, 23)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrint.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrint.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrint.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrint.Properties.Caption = "Awaiting Printing"
        Me.chkPrint.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrint.Size = New System.Drawing.Size(104, 20)
        Me.chkPrint.TabIndex = 8
        Me.chkPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrint.UseVisualStyleBackColor = False
        '
        'lblInvoiced
        '
        Me.lblInvoiced.AutoSize = True
        Me.lblInvoiced.BackColor = System.Drawing.Color.Transparent
        Me.lblInvoiced.Location = New System.Drawing.Point(329, 428)
        Me.lblInvoiced.Name = "lblInvoiced"
        Me.lblInvoiced.Size = New System.Drawing.Size(126, 13)
        Me.lblInvoiced.TabIndex = 71
        Me.lblInvoiced.Text = "Maintenance Co. Invoice"
        '
        'lblAssignedTo
        '
        Me.lblAssignedTo.AutoSize = True
        Me.lblAssignedTo.BackColor = System.Drawing.Color.Transparent
        Me.lblAssignedTo.Location = New System.Drawing.Point(330, 385)
        Me.lblAssignedTo.Name = "lblAssignedTo"
        Me.lblAssignedTo.Size = New System.Drawing.Size(69, 13)
        Me.lblAssignedTo.TabIndex = 69
        Me.lblAssignedTo.Text = "Assigned To:"
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.BackColor = System.Drawing.Color.Transparent
        Me.lblItem.Location = New System.Drawing.Point(329, 343)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(33, 13)
        Me.lblItem.TabIndex = 67
        Me.lblItem.Text = "Item:"
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Location = New System.Drawing.Point(11, 427)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(56, 13)
        Me.lblCategory.TabIndex = 65
        Me.lblCategory.Text = "Category:"
        '
        'lblInspectors
        '
        Me.lblInspectors.AutoSize = True
        Me.lblInspectors.BackColor = System.Drawing.Color.Transparent
        Me.lblInspectors.Location = New System.Drawing.Point(11, 343)
        Me.lblInspectors.Name = "lblInspectors"
        Me.lblInspectors.Size = New System.Drawing.Size(62, 13)
        Me.lblInspectors.TabIndex = 63
        Me.lblInspectors.Text = "Inspectors:"
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.BackColor = System.Drawing.Color.Transparent
        Me.lblVendor.Location = New System.Drawing.Point(11, 385)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(50, 13)
        Me.lblVendor.TabIndex = 61
        Me.lblVendor.Text = "Vendors:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 320)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 13)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "Miscellaneous Filter:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 470)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 80
        Me.Label7.Text = "Log Filter:"
        '
        'chkShowNonBoardOK
        '
        Me.chkShowNonBoardOK.AutoCheck = False
        Me.chkShowNonBoardOK.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowNonBoardOK.Location = New System.Drawing.Point(19, 495)
        Me.chkShowNonBoardOK.Name = "chkShowNonBoardOK"
        Me.chkShowNonBoardOK.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowNonBoardOK.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowNonBoardOK.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowNonBoardOK.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowNonBoardOK.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowNonBoardOK.Properties.AutoHeight = False
        Me.chkShowNonBoardOK.Properties.Caption = "Show Non-Board Member OK Notes"
        Me.chkShowNonBoardOK.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowNonBoardOK.Size = New System.Drawing.Size(268, 17)
        Me.chkShowNonBoardOK.TabIndex = 79
        Me.chkShowNonBoardOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowNonBoardOK.UseVisualStyleBackColor = False
        '
        'chkShowRequired
        '
        Me.chkShowRequired.AutoCheck = False
        Me.chkShowRequired.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowRequired.Location = New System.Drawing.Point(19, 564)
        Me.chkShowRequired.Name = "chkShowRequired"
        Me.chkShowRequired.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowRequired.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowRequired.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowRequired.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowRequired.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowRequired.Properties.AutoHeight = False
        Me.chkShowRequired.Properties.Caption = "Show Required Action"
        Me.chkShowRequired.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowRequired.Size = New System.Drawing.Size(141, 17)
        Me.chkShowRequired.TabIndex = 78
        Me.chkShowRequired.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowRequired.UseVisualStyleBackColor = False
        '
        'chkShowLatestAction
        '
        Me.chkShowLatestAction.AutoCheck = False
        Me.chkShowLatestAction.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowLatestAction.Location = New System.Drawing.Point(19, 541)
        Me.chkShowLatestAction.Name = "chkShowLatestAction"
        Me.chkShowLatestAction.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowLatestAction.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowLatestAction.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowLatestAction.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowLatestAction.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowLatestAction.Properties.AutoHeight = False
        Me.chkShowLatestAction.Properties.Caption = "Show only latest action"
        Me.chkShowLatestAction.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowLatestAction.Size = New System.Drawing.Size(146, 17)
        Me.chkShowLatestAction.TabIndex = 76
        Me.chkShowLatestAction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowLatestAction.UseVisualStyleBackColor = False
        '
        'chkIncludePictures
        '
        Me.chkIncludePictures.AutoCheck = False
        Me.chkIncludePictures.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePictures.Location = New System.Drawing.Point(19, 518)
        Me.chkIncludePictures.Name = "chkIncludePictures"
        Me.chkIncludePictures.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePictures.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludePictures.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludePictures.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePictures.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncludePictures.Properties.AutoHeight = False
        Me.chkIncludePictures.Properties.Caption = "Include pictures"
        Me.chkIncludePictures.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePictures.Size = New System.Drawing.Size(108, 17)
        Me.chkIncludePictures.TabIndex = 75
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
        Me.btnOK.Location = New System.Drawing.Point(514, 586)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 73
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
        Me.btnCancel.Location = New System.Drawing.Point(563, 586)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 74
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'cmbMaintInvoice
        '
        Me.cmbMaintInvoice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbMaintInvoice.AutoCompleteCustomSource = CType(resources.GetObject("cmbMaintInvoice.AutoCompleteCustomSource"), Object)
        Me.cmbMaintInvoice.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbMaintInvoice.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbMaintInvoice.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbMaintInvoice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMaintInvoice.DropDownWidth = 0
        Me.cmbMaintInvoice.DroppedDown = False
        Me.cmbMaintInvoice.FormattingEnabled = False
        Me.cmbMaintInvoice.Location = New System.Drawing.Point(332, 444)
        Me.cmbMaintInvoice.MaxDropDownItems = 7
        Me.cmbMaintInvoice.Name = "cmbMaintInvoice"
        Me.cmbMaintInvoice.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMaintInvoice.Size = New System.Drawing.Size(290, 20)
        Me.cmbMaintInvoice.Sorted = False
        Me.cmbMaintInvoice.TabIndex = 70
        '
        'cmbAssignedTo
        '
        Me.cmbAssignedTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAssignedTo.AutoCompleteCustomSource = CType(resources.GetObject("cmbAssignedTo.AutoCompleteCustomSource"), Object)
        Me.cmbAssignedTo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbAssignedTo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbAssignedTo.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbAssignedTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAssignedTo.DropDownWidth = 0
        Me.cmbAssignedTo.DroppedDown = False
        Me.cmbAssignedTo.FormattingEnabled = False
        Me.cmbAssignedTo.Location = New System.Drawing.Point(331, 401)
        Me.cmbAssignedTo.MaxDropDownItems = 7
        Me.cmbAssignedTo.Name = "cmbAssignedTo"
        Me.cmbAssignedTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAssignedTo.Size = New System.Drawing.Size(290, 20)
        Me.cmbAssignedTo.Sorted = False
        Me.cmbAssignedTo.TabIndex = 68
        '
        'cboItems
        '
        Me.cboItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboItems.AutoCompleteCustomSource = CType(resources.GetObject("cboItems.AutoCompleteCustomSource"), Object)
        Me.cboItems.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboItems.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboItems.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItems.DropDownWidth = 0
        Me.cboItems.DroppedDown = False
        Me.cboItems.Enabled = False
        Me.cboItems.FormattingEnabled = False
        Me.cboItems.Location = New System.Drawing.Point(330, 359)
        Me.cboItems.MaxDropDownItems = 7
        Me.cboItems.Name = "cboItems"
        Me.cboItems.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboItems.Size = New System.Drawing.Size(290, 20)
        Me.cboItems.Sorted = False
        Me.cboItems.TabIndex = 66
        '
        'cboCategories
        '
        Me.cboCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCategories.AutoCompleteCustomSource = CType(resources.GetObject("cboCategories.AutoCompleteCustomSource"), Object)
        Me.cboCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategories.DropDownWidth = 0
        Me.cboCategories.DroppedDown = False
        Me.cboCategories.FormattingEnabled = False
        Me.cboCategories.Location = New System.Drawing.Point(12, 443)
        Me.cboCategories.MaxDropDownItems = 7
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCategories.Size = New System.Drawing.Size(291, 20)
        Me.cboCategories.Sorted = False
        Me.cboCategories.TabIndex = 64
        '
        'cboInspectors
        '
        Me.cboInspectors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboInspectors.AutoCompleteCustomSource = CType(resources.GetObject("cboInspectors.AutoCompleteCustomSource"), Object)
        Me.cboInspectors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboInspectors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboInspectors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboInspectors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInspectors.DropDownWidth = 0
        Me.cboInspectors.DroppedDown = False
        Me.cboInspectors.FormattingEnabled = False
        Me.cboInspectors.Location = New System.Drawing.Point(12, 359)
        Me.cboInspectors.MaxDropDownItems = 7
        Me.cboInspectors.Name = "cboInspectors"
        Me.cboInspectors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboInspectors.Size = New System.Drawing.Size(291, 20)
        Me.cboInspectors.Sorted = False
        Me.cboInspectors.TabIndex = 62
        '
        'cboVendors
        '
        Me.cboVendors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVendors.AutoCompleteCustomSource = CType(resources.GetObject("cboVendors.AutoCompleteCustomSource"), Object)
        Me.cboVendors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVendors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboVendors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboVendors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVendors.DropDownWidth = 0
        Me.cboVendors.DroppedDown = False
        Me.cboVendors.FormattingEnabled = False
        Me.cboVendors.Location = New System.Drawing.Point(12, 401)
        Me.cboVendors.MaxDropDownItems = 7
        Me.cboVendors.Name = "cboVendors"
        Me.cboVendors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboVendors.Size = New System.Drawing.Size(291, 20)
        Me.cboVendors.Sorted = False
        Me.cboVendors.TabIndex = 60
        '
        'dpBetween2
        '
        Me.dpBetween2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpBetween2.Checked = False
        Me.dpBetween2.CustomFormat = "d"
        Me.dpBetween2.DisplayWhenDisabled = False
        Me.dpBetween2.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpBetween2.Enabled = False
        Me.dpBetween2.Format = Nothing
        Me.dpBetween2.Location = New System.Drawing.Point(210, 158)
        Me.dpBetween2.Name = "dpBetween2"
        Me.dpBetween2.OverrideParentEnabledCheck = False
        Me.dpBetween2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween2.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween2.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dpBetween2.Properties.NullText = " "
        Me.dpBetween2.ShowCheckBox = False
        Me.dpBetween2.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween2.TabIndex = 52
        Me.dpBetween2.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'dpBetween1
        '
        Me.dpBetween1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpBetween1.Checked = False
        Me.dpBetween1.CustomFormat = "d"
        Me.dpBetween1.DisplayWhenDisabled = False
        Me.dpBetween1.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpBetween1.Enabled = False
        Me.dpBetween1.Format = Nothing
        Me.dpBetween1.Location = New System.Drawing.Point(86, 158)
        Me.dpBetween1.Name = "dpBetween1"
        Me.dpBetween1.OverrideParentEnabledCheck = False
        Me.dpBetween1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween1.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween1.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dpBetween1.Properties.NullText = " "
        Me.dpBetween1.ShowCheckBox = False
        Me.dpBetween1.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween1.TabIndex = 50
        Me.dpBetween1.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'dpSince
        '
        Me.dpSince.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpSince.Checked = False
        Me.dpSince.CustomFormat = "d"
        Me.dpSince.DisplayWhenDisabled = False
        Me.dpSince.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpSince.Enabled = False
        Me.dpSince.Format = Nothing
        Me.dpSince.Location = New System.Drawing.Point(86, 134)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.OverrideParentEnabledCheck = False
        Me.dpSince.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpSince.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpSince.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dpSince.Properties.NullText = " "
        Me.dpSince.ShowCheckBox = False
        Me.dpSince.Size = New System.Drawing.Size(87, 20)
        Me.dpSince.TabIndex = 48
        Me.dpSince.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.rSelected)
        Me.Panel3.Controls.Add(Me.rAll)
        Me.Panel3.Controls.Add(Me.pnlMain)
        Me.Panel3.Location = New System.Drawing.Point(320, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(310, 184)
        Me.Panel3.TabIndex = 81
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
        'frmMaintenanceReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(641, 620)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chkShowNonBoardOK)
        Me.Controls.Add(Me.chkShowRequired)
        Me.Controls.Add(Me.chkShowLatestAction)
        Me.Controls.Add(Me.chkIncludePictures)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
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
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dpBetween2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dpBetween1)
        Me.Controls.Add(Me.rdBetween)
        Me.Controls.Add(Me.dpSince)
        Me.Controls.Add(Me.rdSince)
        Me.Controls.Add(Me.rdToday)
        Me.Controls.Add(Me.rdLastYear)
        Me.Controls.Add(Me.rdThisYear)
        Me.Controls.Add(Me.rdLastQuarter)
        Me.Controls.Add(Me.rdThisQuarter)
        Me.Controls.Add(Me.rdLastMonth)
        Me.Controls.Add(Me.rdThisMonth)
        Me.Controls.Add(Me.rdLastWeek)
        Me.Controls.Add(Me.rdThisWeek)
        Me.Controls.Add(Me.rdYesterday)
        Me.Controls.Add(Me.rdAll)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintenanceReportOptions"
        Me.Text = "Report Options"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboSortOrder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.chkBypassed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBypassed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.dpBetween2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rLastActionDate As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rCreated As System.Windows.Forms.RadioButton
    Friend WithEvents rStatus As System.Windows.Forms.RadioButton
    Friend WithEvents dpBetween2 As BMDatePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dpBetween1 As BMDatePicker
    Friend WithEvents rdBetween As System.Windows.Forms.RadioButton
    Friend WithEvents dpSince As BMDatePicker
    Friend WithEvents rdSince As System.Windows.Forms.RadioButton
    Friend WithEvents rdToday As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastYear As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisYear As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rdYesterday As System.Windows.Forms.RadioButton
    Friend WithEvents rdAll As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkBypassed As TGCheckBox
    Friend WithEvents chkPrint As TGCheckBox
    Private WithEvents cmbMaintInvoice As BMComboBox
    Private WithEvents lblInvoiced As System.Windows.Forms.Label
    Private WithEvents cmbAssignedTo As BMComboBox
    Private WithEvents lblAssignedTo As System.Windows.Forms.Label
    Private WithEvents cboItems As BMComboBox
    Private WithEvents lblItem As System.Windows.Forms.Label
    Private WithEvents cboCategories As BMComboBox
    Private WithEvents lblCategory As System.Windows.Forms.Label
    Private WithEvents cboInspectors As BMComboBox
    Private WithEvents lblInspectors As System.Windows.Forms.Label
    Private WithEvents cboVendors As BMComboBox
    Private WithEvents lblVendor As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnOK As DJButton
    Friend WithEvents btnCancel As DJButton
    Private WithEvents chkShowNonBoardOK As TGCheckBox
    Private WithEvents chkShowRequired As TGCheckBox
    Private WithEvents chkShowLatestAction As TGCheckBox
    Private WithEvents chkIncludePictures As TGCheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rSelected As System.Windows.Forms.RadioButton
    Friend WithEvents rAll As System.Windows.Forms.RadioButton
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents chkServiceRequests As TGCheckBox
    Friend WithEvents chkMonitoredItems As TGCheckBox
    Friend WithEvents chkClosed As TGCheckBox
    Friend WithEvents chkPastDue As TGCheckBox
    Friend WithEvents chkOpen As TGCheckBox
    Private WithEvents cboSortOrder As BMComboBox
    Private WithEvents LabelSortOrder As System.Windows.Forms.Label
End Class
