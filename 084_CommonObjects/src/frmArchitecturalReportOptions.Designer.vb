<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchitecturalReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchitecturalReportOptions))
        Me.btnOK = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkRejected = New ControlsLib.TGCheckBox()
        Me.clbStages = New ControlsLib.TGCheckedListBox()
        Me.chkApproved = New ControlsLib.TGCheckBox()
        Me.chkOpen = New ControlsLib.TGCheckBox()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.lblInspectors = New System.Windows.Forms.Label()
        Me.cboArchitecturalProcess = New ControlsLib.BMComboBox()
        Me.lblDelProcess = New System.Windows.Forms.Label()
        Me.chkUncheckAll = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChkAll = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCreatedByCalUser = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCreatedByHO = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.clbRequestTypes = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkShowNonBoardMemberOkNotes = New DevExpress.XtraEditors.CheckEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dpBetween2 = New ControlsLib.BMDatePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dpBetween1 = New ControlsLib.BMDatePicker()
        Me.rdBetween = New System.Windows.Forms.RadioButton()
        Me.dpSince = New ControlsLib.BMDatePicker()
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rNextActionDate = New System.Windows.Forms.RadioButton()
        Me.rStartDate = New System.Windows.Forms.RadioButton()
        Me.cboSortOrder = New ControlsLib.BMComboBox()
        Me.LabelSortOrder = New System.Windows.Forms.Label()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRejected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType((Me.chkRejected.Properties), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType((Me.chkApproved.Properties), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType((Me.chkOpen.Properties), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboArchitecturalProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType((Me.cboArchitecturalProcess.Properties), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChkAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreatedByCalUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreatedByHO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbRequestTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowNonBoardMemberOkNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cboSortOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortOrder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(570, 554)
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
        Me.btnCancel.Location = New System.Drawing.Point(619, 554)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 74
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkRejected
        '
        Me.chkRejected.AutoCheck = False
        Me.chkRejected.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRejected.EditValue = True
        Me.chkRejected.Location = New System.Drawing.Point(324, 81)
        Me.chkRejected.Name = "chkRejected"
        Me.chkRejected.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRejected.Properties.Appearance.Options.UseBackColor = True
        Me.chkRejected.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRejected.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRejected.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkRejected.Properties.AutoHeight = False
        Me.chkRejected.Properties.Caption = "Rejected Architectural"
        Me.chkRejected.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRejected.Size = New System.Drawing.Size(131, 19)
        Me.chkRejected.TabIndex = 82
        Me.chkRejected.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRejected.UseVisualStyleBackColor = False
        '
        'clbStages
        '
        Me.clbStages.CheckOnClick = True
        Me.clbStages.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbStages.FormattingEnabled = False
        Me.clbStages.IntegralHeight = False
        Me.clbStages.Location = New System.Drawing.Point(12, 387)
        Me.clbStages.Name = "clbStages"
        Me.clbStages.Size = New System.Drawing.Size(307, 143)
        Me.clbStages.Sorted = False
        Me.clbStages.TabIndex = 81
        Me.clbStages.ThreeDCheckBoxes = False
        '
        'chkApproved
        '
        Me.chkApproved.AutoCheck = False
        Me.chkApproved.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproved.EditValue = True
        Me.chkApproved.Location = New System.Drawing.Point(324, 58)
        Me.chkApproved.Name = "chkApproved"
        Me.chkApproved.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkApproved.Properties.Appearance.Options.UseBackColor = True
        Me.chkApproved.Properties.Appearance.Options.UseTextOptions = True
        Me.chkApproved.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkApproved.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkApproved.Properties.AutoHeight = False
        Me.chkApproved.Properties.Caption = "Approved Architectural"
        Me.chkApproved.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkApproved.Size = New System.Drawing.Size(134, 19)
        Me.chkApproved.TabIndex = 80
        Me.chkApproved.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproved.UseVisualStyleBackColor = False
        '
        'chkOpen
        '
        Me.chkOpen.AutoCheck = False
        Me.chkOpen.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOpen.EditValue = True
        Me.chkOpen.Location = New System.Drawing.Point(324, 35)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpen.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOpen.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOpen.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkOpen.Properties.AutoHeight = False
        Me.chkOpen.Properties.Caption = "Open Architectural"
        Me.chkOpen.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOpen.Size = New System.Drawing.Size(114, 19)
        Me.chkOpen.TabIndex = 79
        Me.chkOpen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOpen.UseVisualStyleBackColor = False
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Location = New System.Drawing.Point(11, 370)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(103, 13)
        Me.lblCategory.TabIndex = 78
        Me.lblCategory.Text = "Architectural Stage:"
        '
        'lblInspectors
        '
        Me.lblInspectors.AutoSize = True
        Me.lblInspectors.BackColor = System.Drawing.Color.Transparent
        Me.lblInspectors.Location = New System.Drawing.Point(323, 17)
        Me.lblInspectors.Name = "lblInspectors"
        Me.lblInspectors.Size = New System.Drawing.Size(81, 13)
        Me.lblInspectors.TabIndex = 77
        Me.lblInspectors.Text = "Primary Status:"
        '
        'cboArchitecturalProcess
        '
        Me.cboArchitecturalProcess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboArchitecturalProcess.AutoCompleteCustomSource = CType(resources.GetObject("cboArchitecturalProcess.AutoCompleteCustomSource"), Object)
        Me.cboArchitecturalProcess.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboArchitecturalProcess.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboArchitecturalProcess.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboArchitecturalProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArchitecturalProcess.DropDownWidth = 0
        Me.cboArchitecturalProcess.DroppedDown = False
        Me.cboArchitecturalProcess.FormattingEnabled = False
        Me.cboArchitecturalProcess.Location = New System.Drawing.Point(12, 343)
        Me.cboArchitecturalProcess.MaxDropDownItems = 7
        Me.cboArchitecturalProcess.Name = "cboArchitecturalProcess"
        Me.cboArchitecturalProcess.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboArchitecturalProcess.Size = New System.Drawing.Size(307, 20)
        Me.cboArchitecturalProcess.Sorted = False
        Me.cboArchitecturalProcess.TabIndex = 75
        '
        'lblDelProcess
        '
        Me.lblDelProcess.AutoSize = True
        Me.lblDelProcess.BackColor = System.Drawing.Color.Transparent
        Me.lblDelProcess.Location = New System.Drawing.Point(11, 325)
        Me.lblDelProcess.Name = "lblDelProcess"
        Me.lblDelProcess.Size = New System.Drawing.Size(112, 13)
        Me.lblDelProcess.TabIndex = 76
        Me.lblDelProcess.Text = "Architectural Process:"
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Location = New System.Drawing.Point(393, 535)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Size = New System.Drawing.Size(73, 20)
        Me.chkUncheckAll.TabIndex = 89
        '
        'chkChkAll
        '
        Me.chkChkAll.EditValue = True
        Me.chkChkAll.Location = New System.Drawing.Point(325, 535)
        Me.chkChkAll.Name = "chkChkAll"
        Me.chkChkAll.Properties.Caption = "Check All"
        Me.chkChkAll.Size = New System.Drawing.Size(73, 20)
        Me.chkChkAll.TabIndex = 88
        '
        'chkCreatedByCalUser
        '
        Me.chkCreatedByCalUser.Location = New System.Drawing.Point(324, 163)
        Me.chkCreatedByCalUser.Name = "chkCreatedByCalUser"
        Me.chkCreatedByCalUser.Properties.Caption = "Created by Caliber User"
        Me.chkCreatedByCalUser.Size = New System.Drawing.Size(227, 20)
        Me.chkCreatedByCalUser.TabIndex = 87
        '
        'chkCreatedByHO
        '
        Me.chkCreatedByHO.Location = New System.Drawing.Point(324, 142)
        Me.chkCreatedByHO.Name = "chkCreatedByHO"
        Me.chkCreatedByHO.Properties.Caption = "Created by Homeowner"
        Me.chkCreatedByHO.Size = New System.Drawing.Size(227, 20)
        Me.chkCreatedByHO.TabIndex = 86
        '
        'chkFilter
        '
        Me.chkFilter.Location = New System.Drawing.Point(325, 228)
        Me.chkFilter.Name = "chkFilter"
        Me.chkFilter.Properties.Caption = "Filter by Request Type"
        Me.chkFilter.Size = New System.Drawing.Size(227, 20)
        Me.chkFilter.TabIndex = 85
        '
        'clbRequestTypes
        '
        Me.clbRequestTypes.CheckOnClick = True
        Me.clbRequestTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbRequestTypes.Enabled = False
        Me.clbRequestTypes.FormattingEnabled = False
        Me.clbRequestTypes.IntegralHeight = False
        Me.clbRequestTypes.Location = New System.Drawing.Point(325, 269)
        Me.clbRequestTypes.Name = "clbRequestTypes"
        Me.clbRequestTypes.Size = New System.Drawing.Size(362, 261)
        Me.clbRequestTypes.Sorted = False
        Me.clbRequestTypes.TabIndex = 84
        Me.clbRequestTypes.ThreeDCheckBoxes = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(324, 250)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "Request Type"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(324, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 13)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "Filter by user creation:"
        '
        'chkShowNonBoardMemberOkNotes
        '
        Me.chkShowNonBoardMemberOkNotes.Location = New System.Drawing.Point(324, 201)
        Me.chkShowNonBoardMemberOkNotes.Name = "chkShowNonBoardMemberOkNotes"
        Me.chkShowNonBoardMemberOkNotes.Properties.Caption = "Show Non-Board Member OK Notes"
        Me.chkShowNonBoardMemberOkNotes.Size = New System.Drawing.Size(227, 20)
        Me.chkShowNonBoardMemberOkNotes.TabIndex = 91
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 109
        Me.Label3.Text = "Date Filter:"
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
        Me.dpBetween2.Location = New System.Drawing.Point(208, 159)
        Me.dpBetween2.Name = "dpBetween2"
        Me.dpBetween2.OverrideParentEnabledCheck = False
        Me.dpBetween2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween2.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween2.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dpBetween2.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.DateTimeMaskManager))
        Me.dpBetween2.Properties.MaskSettings.Set("useAdvancingCaret", True)
        Me.dpBetween2.Properties.NullText = " "
        Me.dpBetween2.ShowCheckBox = False
        Me.dpBetween2.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween2.TabIndex = 108
        Me.dpBetween2.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(177, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 107
        Me.Label4.Text = "and:"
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
        Me.dpBetween1.Location = New System.Drawing.Point(84, 159)
        Me.dpBetween1.Name = "dpBetween1"
        Me.dpBetween1.OverrideParentEnabledCheck = False
        Me.dpBetween1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween1.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween1.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dpBetween1.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.DateTimeMaskManager))
        Me.dpBetween1.Properties.MaskSettings.Set("useAdvancingCaret", True)
        Me.dpBetween1.Properties.NullText = " "
        Me.dpBetween1.ShowCheckBox = False
        Me.dpBetween1.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween1.TabIndex = 106
        Me.dpBetween1.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'rdBetween
        '
        Me.rdBetween.AutoSize = True
        Me.rdBetween.BackColor = System.Drawing.Color.Transparent
        Me.rdBetween.Location = New System.Drawing.Point(14, 160)
        Me.rdBetween.Name = "rdBetween"
        Me.rdBetween.Size = New System.Drawing.Size(71, 17)
        Me.rdBetween.TabIndex = 105
        Me.rdBetween.Text = "Between:"
        Me.rdBetween.UseVisualStyleBackColor = False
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
        Me.dpSince.Location = New System.Drawing.Point(84, 135)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.OverrideParentEnabledCheck = False
        Me.dpSince.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpSince.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpSince.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dpSince.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.DateTimeMaskManager))
        Me.dpSince.Properties.MaskSettings.Set("useAdvancingCaret", True)
        Me.dpSince.Properties.NullText = " "
        Me.dpSince.ShowCheckBox = False
        Me.dpSince.Size = New System.Drawing.Size(87, 20)
        Me.dpSince.TabIndex = 104
        Me.dpSince.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'rdSince
        '
        Me.rdSince.AutoSize = True
        Me.rdSince.BackColor = System.Drawing.Color.Transparent
        Me.rdSince.Location = New System.Drawing.Point(14, 135)
        Me.rdSince.Name = "rdSince"
        Me.rdSince.Size = New System.Drawing.Size(54, 17)
        Me.rdSince.TabIndex = 103
        Me.rdSince.Text = "Since:"
        Me.rdSince.UseVisualStyleBackColor = False
        '
        'rdToday
        '
        Me.rdToday.AutoSize = True
        Me.rdToday.BackColor = System.Drawing.Color.Transparent
        Me.rdToday.Location = New System.Drawing.Point(14, 43)
        Me.rdToday.Name = "rdToday"
        Me.rdToday.Size = New System.Drawing.Size(55, 17)
        Me.rdToday.TabIndex = 102
        Me.rdToday.TabStop = True
        Me.rdToday.Text = "Today"
        Me.rdToday.UseVisualStyleBackColor = False
        '
        'rdLastYear
        '
        Me.rdLastYear.AutoSize = True
        Me.rdLastYear.BackColor = System.Drawing.Color.Transparent
        Me.rdLastYear.Location = New System.Drawing.Point(116, 111)
        Me.rdLastYear.Name = "rdLastYear"
        Me.rdLastYear.Size = New System.Drawing.Size(70, 17)
        Me.rdLastYear.TabIndex = 101
        Me.rdLastYear.Text = "Last Year"
        Me.rdLastYear.UseVisualStyleBackColor = False
        '
        'rdThisYear
        '
        Me.rdThisYear.AutoSize = True
        Me.rdThisYear.BackColor = System.Drawing.Color.Transparent
        Me.rdThisYear.Location = New System.Drawing.Point(14, 111)
        Me.rdThisYear.Name = "rdThisYear"
        Me.rdThisYear.Size = New System.Drawing.Size(69, 17)
        Me.rdThisYear.TabIndex = 100
        Me.rdThisYear.Text = "This Year"
        Me.rdThisYear.UseVisualStyleBackColor = False
        '
        'rdLastQuarter
        '
        Me.rdLastQuarter.AutoSize = True
        Me.rdLastQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdLastQuarter.Location = New System.Drawing.Point(116, 94)
        Me.rdLastQuarter.Name = "rdLastQuarter"
        Me.rdLastQuarter.Size = New System.Drawing.Size(86, 17)
        Me.rdLastQuarter.TabIndex = 99
        Me.rdLastQuarter.Text = "Last Quarter"
        Me.rdLastQuarter.UseVisualStyleBackColor = False
        '
        'rdThisQuarter
        '
        Me.rdThisQuarter.AutoSize = True
        Me.rdThisQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdThisQuarter.Location = New System.Drawing.Point(14, 94)
        Me.rdThisQuarter.Name = "rdThisQuarter"
        Me.rdThisQuarter.Size = New System.Drawing.Size(85, 17)
        Me.rdThisQuarter.TabIndex = 98
        Me.rdThisQuarter.Text = "This Quarter"
        Me.rdThisQuarter.UseVisualStyleBackColor = False
        '
        'rdLastMonth
        '
        Me.rdLastMonth.AutoSize = True
        Me.rdLastMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdLastMonth.Location = New System.Drawing.Point(116, 77)
        Me.rdLastMonth.Name = "rdLastMonth"
        Me.rdLastMonth.Size = New System.Drawing.Size(78, 17)
        Me.rdLastMonth.TabIndex = 97
        Me.rdLastMonth.Text = "Last Month"
        Me.rdLastMonth.UseVisualStyleBackColor = False
        '
        'rdThisMonth
        '
        Me.rdThisMonth.AutoSize = True
        Me.rdThisMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdThisMonth.Location = New System.Drawing.Point(14, 77)
        Me.rdThisMonth.Name = "rdThisMonth"
        Me.rdThisMonth.Size = New System.Drawing.Size(77, 17)
        Me.rdThisMonth.TabIndex = 96
        Me.rdThisMonth.Text = "This Month"
        Me.rdThisMonth.UseVisualStyleBackColor = False
        '
        'rdLastWeek
        '
        Me.rdLastWeek.AutoSize = True
        Me.rdLastWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdLastWeek.Location = New System.Drawing.Point(116, 60)
        Me.rdLastWeek.Name = "rdLastWeek"
        Me.rdLastWeek.Size = New System.Drawing.Size(75, 17)
        Me.rdLastWeek.TabIndex = 95
        Me.rdLastWeek.Text = "Last Week"
        Me.rdLastWeek.UseVisualStyleBackColor = False
        '
        'rdThisWeek
        '
        Me.rdThisWeek.AutoSize = True
        Me.rdThisWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdThisWeek.Location = New System.Drawing.Point(14, 60)
        Me.rdThisWeek.Name = "rdThisWeek"
        Me.rdThisWeek.Size = New System.Drawing.Size(74, 17)
        Me.rdThisWeek.TabIndex = 94
        Me.rdThisWeek.Text = "This Week"
        Me.rdThisWeek.UseVisualStyleBackColor = False
        '
        'rdYesterday
        '
        Me.rdYesterday.AutoSize = True
        Me.rdYesterday.BackColor = System.Drawing.Color.Transparent
        Me.rdYesterday.Location = New System.Drawing.Point(116, 43)
        Me.rdYesterday.Name = "rdYesterday"
        Me.rdYesterday.Size = New System.Drawing.Size(74, 17)
        Me.rdYesterday.TabIndex = 93
        Me.rdYesterday.Text = "Yesterday"
        Me.rdYesterday.UseVisualStyleBackColor = False
        '
        'rdAll
        '
        Me.rdAll.AutoSize = True
        Me.rdAll.BackColor = System.Drawing.Color.Transparent
        Me.rdAll.Checked = True
        Me.rdAll.Location = New System.Drawing.Point(14, 26)
        Me.rdAll.Name = "rdAll"
        Me.rdAll.Size = New System.Drawing.Size(36, 17)
        Me.rdAll.TabIndex = 92
        Me.rdAll.TabStop = True
        Me.rdAll.Text = "All"
        Me.rdAll.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.rNextActionDate)
        Me.Panel1.Controls.Add(Me.rStartDate)
        Me.Panel1.Controls.Add(Me.cboSortOrder)
        Me.Panel1.Controls.Add(Me.LabelSortOrder)
        Me.Panel1.Location = New System.Drawing.Point(12, 204)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(277, 113)
        Me.Panel1.TabIndex = 110
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(2, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Date Selection Parameter"
        '
        'rNextActionDate
        '
        Me.rNextActionDate.AutoSize = True
        Me.rNextActionDate.Location = New System.Drawing.Point(7, 42)
        Me.rNextActionDate.Name = "rNextActionDate"
        Me.rNextActionDate.Size = New System.Drawing.Size(107, 17)
        Me.rNextActionDate.TabIndex = 1
        Me.rNextActionDate.Text = "Next Action Date"
        Me.rNextActionDate.UseVisualStyleBackColor = False
        '
        'rStartDate
        '
        Me.rStartDate.AutoSize = True
        Me.rStartDate.Checked = True
        Me.rStartDate.Location = New System.Drawing.Point(7, 23)
        Me.rStartDate.Name = "rStartDate"
        Me.rStartDate.Size = New System.Drawing.Size(75, 17)
        Me.rStartDate.TabIndex = 0
        Me.rStartDate.TabStop = True
        Me.rStartDate.Text = "Start Date"
        Me.rStartDate.UseVisualStyleBackColor = False
        '
        'cboSortOrder
        '
        Me.cboSortOrder.AutoCompleteCustomSource = CType(resources.GetObject("cboSortOrder.AutoCompleteCustomSource"), Object)
        Me.cboSortOrder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSortOrder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSortOrder.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboSortOrder.DropDownWidth = 0
        Me.cboSortOrder.DroppedDown = False
        Me.cboSortOrder.FormattingEnabled = False
        Me.cboSortOrder.Location = New System.Drawing.Point(77, 69)
        Me.cboSortOrder.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboSortOrder.MaxDropDownItems = 10
        Me.cboSortOrder.Name = "cboSortOrder"
        Me.cboSortOrder.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[False]
        Me.cboSortOrder.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSortOrder.Properties.DropDownRows = 10
        Me.cboSortOrder.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboSortOrder.Size = New System.Drawing.Size(121, 20)
        Me.cboSortOrder.Sorted = False
        Me.cboSortOrder.TabIndex = 201
        '
        'LabelSortOrder
        '
        Me.LabelSortOrder.AutoSize = True
        Me.LabelSortOrder.Location = New System.Drawing.Point(8, 73)
        Me.LabelSortOrder.Name = "LabelSortOrder"
        Me.LabelSortOrder.Size = New System.Drawing.Size(62, 13)
        Me.LabelSortOrder.TabIndex = 200
        Me.LabelSortOrder.Text = "Sort Order:"
        '
        'frmArchitecturalReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(697, 588)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dpBetween2)
        Me.Controls.Add(Me.Label4)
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
        Me.Controls.Add(Me.chkShowNonBoardMemberOkNotes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkChkAll)
        Me.Controls.Add(Me.chkCreatedByCalUser)
        Me.Controls.Add(Me.chkCreatedByHO)
        Me.Controls.Add(Me.chkFilter)
        Me.Controls.Add(Me.clbRequestTypes)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkRejected)
        Me.Controls.Add(Me.clbStages)
        Me.Controls.Add(Me.chkApproved)
        Me.Controls.Add(Me.chkOpen)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.lblInspectors)
        Me.Controls.Add(Me.cboArchitecturalProcess)
        Me.Controls.Add(Me.lblDelProcess)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArchitecturalReportOptions"
        Me.Text = "Report Options"
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType((Me.chkRejected.Properties), System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRejected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType((Me.chkApproved.Properties), System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType((Me.chkOpen.Properties), System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).EndInit()
        CType((Me.cboArchitecturalProcess.Properties), System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboArchitecturalProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChkAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreatedByCalUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreatedByHO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbRequestTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowNonBoardMemberOkNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboSortOrder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkRejected As ControlsLib.TGCheckBox
    Friend WithEvents clbStages As ControlsLib.TGCheckedListBox
    Friend WithEvents chkApproved As ControlsLib.TGCheckBox
    Friend WithEvents chkOpen As ControlsLib.TGCheckBox
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents lblInspectors As System.Windows.Forms.Label
    Friend WithEvents cboArchitecturalProcess As ControlsLib.BMComboBox
    Friend WithEvents lblDelProcess As System.Windows.Forms.Label
    Friend WithEvents chkUncheckAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChkAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCreatedByCalUser As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCreatedByHO As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents clbRequestTypes As ControlsLib.TGCheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkShowNonBoardMemberOkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label3 As Label
    Friend WithEvents dpBetween2 As ControlsLib.BMDatePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents dpBetween1 As ControlsLib.BMDatePicker
    Friend WithEvents rdBetween As RadioButton
    Friend WithEvents dpSince As ControlsLib.BMDatePicker
    Friend WithEvents rdSince As RadioButton
    Friend WithEvents rdToday As RadioButton
    Friend WithEvents rdLastYear As RadioButton
    Friend WithEvents rdThisYear As RadioButton
    Friend WithEvents rdLastQuarter As RadioButton
    Friend WithEvents rdThisQuarter As RadioButton
    Friend WithEvents rdLastMonth As RadioButton
    Friend WithEvents rdThisMonth As RadioButton
    Friend WithEvents rdLastWeek As RadioButton
    Friend WithEvents rdThisWeek As RadioButton
    Friend WithEvents rdYesterday As RadioButton
    Friend WithEvents rdAll As RadioButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents rNextActionDate As RadioButton
    Friend WithEvents rStartDate As RadioButton
    Private WithEvents cboSortOrder As ControlsLib.BMComboBox
    Private WithEvents LabelSortOrder As Label
End Class
