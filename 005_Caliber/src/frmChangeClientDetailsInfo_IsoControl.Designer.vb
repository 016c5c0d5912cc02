Partial Public Class frmChangeClientDetailsInfo
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeClientDetailsInfo))
        Me.pnlSendLetterViolationOnClose.Name = "pnlSendLetterViolationOnClose"
        Me.pnlSendLetterViolationOnClose.Size = New System.Drawing.Size(394, 70)
        Me.pnlSendLetterViolationOnClose.TabIndex = 127
        Me.pnlSendLetterViolationOnClose.Visible = False
        Me.cboViolationOnCloseTemplate.AutoCompleteCustomSource = resources.GetObject("cboViolationOnCloseTemplate.AutoCompleteCustomSource")
        Me.cboViolationOnCloseTemplate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboViolationOnCloseTemplate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboViolationOnCloseTemplate.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboViolationOnCloseTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboViolationOnCloseTemplate.DropDownWidth = 0
        Me.cboViolationOnCloseTemplate.DroppedDown = False
        Me.cboViolationOnCloseTemplate.Enabled = False
        Me.cboViolationOnCloseTemplate.FormattingEnabled = False
        Me.cboViolationOnCloseTemplate.Location = New System.Drawing.Point(3, 22)
        Me.cboViolationOnCloseTemplate.MaxDropDownItems = 7
        Me.cboViolationOnCloseTemplate.Name = "cboViolationOnCloseTemplate"
        Me.cboViolationOnCloseTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.cboViolationOnCloseTemplate.Size = New System.Drawing.Size(261, 20)
        Me.cboViolationOnCloseTemplate.Sorted = False
        Me.cboViolationOnCloseTemplate.TabIndex = 130
        '
        'chkSendLetterOnViolationClose
        '
        Me.chkSendLetterOnViolationClose.AutoCheck = False
        Me.chkSendLetterOnViolationClose.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetterOnViolationClose.Location = New System.Drawing.Point(3, 3)
        Me.chkSendLetterOnViolationClose.Name = "chkSendLetterOnViolationClose"
        Me.chkSendLetterOnViolationClose.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendLetterOnViolationClose.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendLetterOnViolationClose.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendLetterOnViolationClose.Properties.AutoHeight = False
        Me.chkSendLetterOnViolationClose.Properties.Caption = "Send Letter on Violation Close"
        Me.chkSendLetterOnViolationClose.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendLetterOnViolationClose.Size = New System.Drawing.Size(285, 18)
        Me.chkSendLetterOnViolationClose.TabIndex = 129
        Me.chkSendLetterOnViolationClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetterOnViolationClose.UseVisualStyleBackColor = False
        '
        'pbHelpPrintLetters
        '
        Me.pbHelpPrintLetters.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpPrintLetters.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpPrintLetters.Image = CType(resources.GetObject("pbHelpPrintLetters.Image"), System.Drawing.Image)
        Me.pbHelpPrintLetters.Location = New System.Drawing.Point(305, 143)
        Me.pbHelpPrintLetters.Name = "pbHelpPrintLetters"
        Me.pbHelpPrintLetters.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpPrintLetters.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpPrintLetters.TabIndex = 126
        Me.pbHelpPrintLetters.TabStop = False
        Me.pbHelpPrintLetters.Tag = "77"
        '
        'cbPortalViolationsViewable
        '
        Me.cbPortalViolationsViewable.AutoCheck = False
        Me.cbPortalViolationsViewable.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbPortalViolationsViewable.Location = New System.Drawing.Point(11, 191)
        Me.cbPortalViolationsViewable.Name = "cbPortalViolationsViewable"
        Me.cbPortalViolationsViewable.Properties.Appearance.Options.UseTextOptions = True
        Me.cbPortalViolationsViewable.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cbPortalViolationsViewable.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cbPortalViolationsViewable.Properties.AutoHeight = False
        Me.cbPortalViolationsViewable.Properties.Caption = "Violations are only viewable on Caliber Portal AFTER they have been printed"
        Me.cbPortalViolationsViewable.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cbPortalViolationsViewable.Size = New System.Drawing.Size(285, 32)
        Me.cbPortalViolationsViewable.TabIndex = 43
        Me.cbPortalViolationsViewable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbPortalViolationsViewable.UseVisualStyleBackColor = False
        '
        'llCaliberAnywhere
        '
        Me.llCaliberAnywhere.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llCaliberAnywhere.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llCaliberAnywhere.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llCaliberAnywhere.LinkColor = System.Drawing.Color.Empty
        Me.llCaliberAnywhere.Location = New System.Drawing.Point(11, 281)
        Me.llCaliberAnywhere.Name = "llCaliberAnywhere"
        Me.llCaliberAnywhere.Size = New System.Drawing.Size(49, 13)
        Me.llCaliberAnywhere.TabIndex = 41
        Me.llCaliberAnywhere.TabStop = True
        Me.llCaliberAnywhere.Text = "LinkLabel1"
        Me.llCaliberAnywhere.Visible = False
        Me.llCaliberAnywhere.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'btnMappingTypes
        '
        Me.btnMappingTypes.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMappingTypes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMappingTypes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMappingTypes.ImageKey = ""
        Me.btnMappingTypes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnMappingTypes.Location = New System.Drawing.Point(11, 351)
        Me.btnMappingTypes.Name = "btnMappingTypes"
        Me.btnMappingTypes.Size = New System.Drawing.Size(217, 23)
        Me.btnMappingTypes.TabIndex = 40
        Me.btnMappingTypes.Text = "Caliber Anywhere Mapping Types"
        Me.btnMappingTypes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMappingTypes.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMappingTypes.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnMappingTypes.UseVisualStyleBackColor = False
        '
        'btnNPViewCompliance
        '
        Me.btnNPViewCompliance.Appearance.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNPViewCompliance.Appearance.Options.UseFont = True
        Me.btnNPViewCompliance.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNPViewCompliance.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNPViewCompliance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNPViewCompliance.ImageKey = ""
        Me.btnNPViewCompliance.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnNPViewCompliance.Location = New System.Drawing.Point(278, 246)
        Me.btnNPViewCompliance.Name = "btnNPViewCompliance"
        Me.btnNPViewCompliance.Size = New System.Drawing.Size(105, 20)
        Me.btnNPViewCompliance.TabIndex = 39
        Me.btnNPViewCompliance.Text = "VIEW / MODIFY..."
        Me.btnNPViewCompliance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNPViewCompliance.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNPViewCompliance.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnNPViewCompliance.UseVisualStyleBackColor = False
        '
        'cboNPCompliance
        '
        Me.cboNPCompliance.AutoCompleteCustomSource = resources.GetObject("cboNPCompliance.AutoCompleteCustomSource")
        Me.cboNPCompliance.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboNPCompliance.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboNPCompliance.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboNPCompliance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNPCompliance.DropDownWidth = 0
        Me.cboNPCompliance.DroppedDown = False
        Me.cboNPCompliance.FormattingEnabled = False
        Me.cboNPCompliance.Location = New System.Drawing.Point(11, 245)
        Me.cboNPCompliance.MaxDropDownItems = 7
        Me.cboNPCompliance.Name = "cboNPCompliance"
        Me.cboNPCompliance.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.cboNPCompliance.Size = New System.Drawing.Size(261, 20)
        Me.cboNPCompliance.Sorted = False
        Me.cboNPCompliance.TabIndex = 38
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(11, 229)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(147, 13)
        Me.Label42.TabIndex = 36
        Me.Label42.Text = "Default Notification Processes:"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboRenter
        '
        Me.cboRenter.AutoCompleteCustomSource = resources.GetObject("cboRenter.AutoCompleteCustomSource")
        Me.cboRenter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRenter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRenter.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRenter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboRenter.DropDownWidth = 0
        Me.cboRenter.DroppedDown = False
        Me.cboRenter.EditValue = "Resident"
        Me.cboRenter.Enabled = False
        Me.cboRenter.FormattingEnabled = False
        Me.cboRenter.Items.Add("Resident")
        Me.cboRenter.Items.Add("Occupant")
        Me.cboRenter.Location = New System.Drawing.Point(327, 142)
        Me.cboRenter.MaxDropDownItems = 7
        Me.cboRenter.Name = "cboRenter"
        Me.cboRenter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.cboRenter.Size = New System.Drawing.Size(121, 20)
        Me.cboRenter.Sorted = False
        Me.cboRenter.TabIndex = 25
        '
        'chkRenter
        '
        Me.chkRenter.AutoCheck = False
        Me.chkRenter.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRenter.Location = New System.Drawing.Point(11, 143)
        Me.chkRenter.Name = "chkRenter"
        Me.chkRenter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRenter.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRenter.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRenter.Properties.AutoHeight = False
        Me.chkRenter.Properties.Caption = ""
        Me.chkRenter.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRenter.Size = New System.Drawing.Size(19, 19)
        Me.chkRenter.TabIndex = 24
        Me.chkRenter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRenter.UseVisualStyleBackColor = False
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(146, 101)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(118, 13)
        Me.Label45.TabIndex = 9
        Me.Label45.Text = "days after violation date"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudAppealDays
        '
        Me.nudAppealDays.DecimalPlaces = 0
        Me.nudAppealDays.EditValue = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudAppealDays.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAppealDays.Location = New System.Drawing.Point(88, 99)
        Me.nudAppealDays.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudAppealDays.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAppealDays.Name = "nudAppealDays"
        Me.nudAppealDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.nudAppealDays.Properties.Mask.EditMask = "N00"
        Me.nudAppealDays.Properties.MaskSettings.Set("mask", "N00")
        Me.nudAppealDays.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudAppealDays.Size = New System.Drawing.Size(52, 20)
        Me.nudAppealDays.TabIndex = 8
        Me.nudAppealDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudAppealDays.ThousandsSeparator = ","
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(18, 101)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(63, 13)
        Me.Label44.TabIndex = 7
        Me.Label44.Text = "Appeal Date:"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkTrackInspectorRoutes
        '
        Me.chkTrackInspectorRoutes.AutoCheck = False
        Me.chkTrackInspectorRoutes.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTrackInspectorRoutes.Location = New System.Drawing.Point(34, 67)
        Me.chkTrackInspectorRoutes.Name = "chkTrackInspectorRoutes"
        Me.chkTrackInspectorRoutes.Properties.Appearance.Options.UseTextOptions = True
        Me.chkTrackInspectorRoutes.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTrackInspectorRoutes.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkTrackInspectorRoutes.Properties.AutoHeight = False
        Me.chkTrackInspectorRoutes.Properties.Caption = "Track Inspector Routes"
        Me.chkTrackInspectorRoutes.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTrackInspectorRoutes.Size = New System.Drawing.Size(138, 19)
        Me.chkTrackInspectorRoutes.TabIndex = 5
        Me.chkTrackInspectorRoutes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTrackInspectorRoutes.UseVisualStyleBackColor = False
        '
        'chkEnableGPS
        '
        Me.chkEnableGPS.AutoCheck = False
        Me.chkEnableGPS.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableGPS.EditValue = True
        Me.chkEnableGPS.Location = New System.Drawing.Point(11, 44)
        Me.chkEnableGPS.Name = "chkEnableGPS"
        Me.chkEnableGPS.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnableGPS.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableGPS.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEnableGPS.Properties.AutoHeight = False
        Me.chkEnableGPS.Properties.Caption = "Use GPS on Caliber Mobile (on plat map only)"
        Me.chkEnableGPS.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableGPS.Size = New System.Drawing.Size(240, 19)
        Me.chkEnableGPS.TabIndex = 4
        Me.chkEnableGPS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableGPS.UseVisualStyleBackColor = False
        '
        'cboReopenViolation
        '
        Me.cboReopenViolation.AutoCompleteCustomSource = resources.GetObject("cboReopenViolation.AutoCompleteCustomSource")
        Me.cboReopenViolation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboReopenViolation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboReopenViolation.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboReopenViolation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReopenViolation.DropDownWidth = 0
        Me.cboReopenViolation.DroppedDown = False
        Me.cboReopenViolation.Enabled = False
        Me.cboReopenViolation.FormattingEnabled = False
        Me.cboReopenViolation.Items.Add("Date Closed")
        Me.cboReopenViolation.Items.Add("Violation Date")
        Me.cboReopenViolation.Location = New System.Drawing.Point(452, 9)
        Me.cboReopenViolation.MaxDropDownItems = 7
        Me.cboReopenViolation.Name = "cboReopenViolation"
        Me.cboReopenViolation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.cboReopenViolation.Size = New System.Drawing.Size(121, 20)
        Me.cboReopenViolation.Sorted = False
        Me.cboReopenViolation.TabIndex = 3
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(385, 12)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(48, 13)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "days from"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudReopenViolation
        '
        Me.nudReopenViolation.DecimalPlaces = 0
        Me.nudReopenViolation.EditValue = New Decimal(New Integer() {90, 0, 0, 0})
        Me.nudReopenViolation.Enabled = False
        Me.nudReopenViolation.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudReopenViolation.Location = New System.Drawing.Point(327, 8)
        Me.nudReopenViolation.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudReopenViolation.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudReopenViolation.Name = "nudReopenViolation"
        Me.nudReopenViolation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.nudReopenViolation.Properties.Mask.EditMask = "N00"
        Me.nudReopenViolation.Properties.MaskSettings.Set("mask", "N00")
        Me.nudReopenViolation.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudReopenViolation.Size = New System.Drawing.Size(52, 20)
        Me.nudReopenViolation.TabIndex = 1
        Me.nudReopenViolation.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudReopenViolation.ThousandsSeparator = ","
        '
        'chkReopenViolation
        '
        Me.chkReopenViolation.AutoCheck = False
        Me.chkReopenViolation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReopenViolation.Location = New System.Drawing.Point(11, 10)
        Me.chkReopenViolation.Name = "chkReopenViolation"
        Me.chkReopenViolation.Properties.Appearance.Options.UseTextOptions = True
        Me.chkReopenViolation.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReopenViolation.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkReopenViolation.Properties.AutoHeight = False
        Me.chkReopenViolation.Properties.Caption = "Violations should be reopened if reoccurance is within:"
        Me.chkReopenViolation.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReopenViolation.Size = New System.Drawing.Size(285, 19)
        Me.chkReopenViolation.TabIndex = 6
        Me.chkReopenViolation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReopenViolation.UseVisualStyleBackColor = False
        '
        'lblPrintSomethingOrOther
        '
        Me.lblPrintSomethingOrOther.Location = New System.Drawing.Point(33, 144)
        Me.lblPrintSomethingOrOther.Name = "lblPrintSomethingOrOther"
        Me.lblPrintSomethingOrOther.Size = New System.Drawing.Size(288, 44)
        Me.lblPrintSomethingOrOther.TabIndex = 42
        Me.lblPrintSomethingOrOther.Text = "Print letters to ""Resident"" or ""Occupant"" when owner mailing address is different" &
    " than unit address and no occupant is listed."
        '
        'tpMaintenance
        '
        Me.tpMaintenance.AutoScroll = True
        Me.tpMaintenance.Controls.Add(Me.GroupControl1)
        Me.tpMaintenance.Controls.Add(Me.btnUseGlobalEmailSettings)
        Me.tpMaintenance.Controls.Add(Me.pnlEmail)
        Me.tpMaintenance.Controls.Add(Me.chkSendEmail)
        Me.tpMaintenance.Controls.Add(Me.cboOverrideTemplates)
        Me.tpMaintenance.Controls.Add(Me.chkOverrideDefaultWOTemplate)
        Me.tpMaintenance.Controls.Add(Me.nudWOPastDue)
        Me.tpMaintenance.Controls.Add(Me.Label50)
        Me.tpMaintenance.Controls.Add(Me.chkAllowAdHoc)
        Me.tpMaintenance.Controls.Add(Me.chkTrackUnitMaintenance)
        Me.tpMaintenance.Name = "tpMaintenance"
        Me.tpMaintenance.Size = New System.Drawing.Size(866, 389)
        Me.tpMaintenance.Text = "Maintenance"
        '
        'btnUseGlobalEmailSettings
        '
        Me.btnUseGlobalEmailSettings.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUseGlobalEmailSettings.Appearance.Options.UseFont = True
        Me.btnUseGlobalEmailSettings.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUseGlobalEmailSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUseGlobalEmailSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUseGlobalEmailSettings.ImageKey = ""
        Me.btnUseGlobalEmailSettings.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnUseGlobalEmailSettings.Location = New System.Drawing.Point(282, 190)
        Me.btnUseGlobalEmailSettings.Name = "btnUseGlobalEmailSettings"
        Me.btnUseGlobalEmailSettings.Size = New System.Drawing.Size(66, 17)
        Me.btnUseGlobalEmailSettings.TabIndex = 20
        Me.btnUseGlobalEmailSettings.Text = "USE GLOBAL"
        Me.btnUseGlobalEmailSettings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUseGlobalEmailSettings.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUseGlobalEmailSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUseGlobalEmailSettings.UseVisualStyleBackColor = False
        '
        'pnlEmail
        '
        Me.pnlEmail.BackColor = System.Drawing.Color.Transparent
        Me.pnlEmail.Controls.Add(Me.txtEmail)
        Me.pnlEmail.Controls.Add(Me.chkEmailOther)
        Me.pnlEmail.Controls.Add(Me.chkEmailManager)
        Me.pnlEmail.Enabled = False
        Me.pnlEmail.Location = New System.Drawing.Point(8, 214)
        Me.pnlEmail.Name = "pnlEmail"
        Me.pnlEmail.Size = New System.Drawing.Size(366, 108)
        Me.pnlEmail.TabIndex = 19
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = True
        Me.txtEmail.AcceptsTab = False
        Me.txtEmail.Enabled = False
        Me.txtEmail.Location = New System.Drawing.Point(30, 56)
        Me.txtEmail.MultiLine = True
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEmail.Size = New System.Drawing.Size(319, 40)
        Me.txtEmail.TabIndex = 2
        Me.txtEmail.WordWrap = False
        '
        'chkEmailOther
        '
        Me.chkEmailOther.AutoCheck = False
        Me.chkEmailOther.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEmailOther.Location = New System.Drawing.Point(10, 19)
        Me.chkEmailOther.Name = "chkEmailOther"
        Me.chkEmailOther.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEmailOther.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.chkEmailOther.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEmailOther.Properties.AutoHeight = False
        Me.chkEmailOther.Properties.Caption = "to the following email address(es) - separate multiple with semicolon (;)"
        Me.chkEmailOther.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmailOther.Size = New System.Drawing.Size(352, 31)
        Me.chkEmailOther.TabIndex = 1
        Me.chkEmailOther.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkEmailOther.UseVisualStyleBackColor = False
        '
        'chkEmailManager
        '
        Me.chkEmailManager.AutoCheck = False
        Me.chkEmailManager.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEmailManager.Location = New System.Drawing.Point(10, 3)
        Me.chkEmailManager.Name = "chkEmailManager"
        Me.chkEmailManager.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEmailManager.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmailManager.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEmailManager.Properties.AutoHeight = False
        Me.chkEmailManager.Properties.Caption = "to Manager"
        Me.chkEmailManager.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmailManager.Size = New System.Drawing.Size(81, 19)
        Me.chkEmailManager.TabIndex = 0
        Me.chkEmailManager.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEmailManager.UseVisualStyleBackColor = False
        '
        'chkSendEmail
        '
        Me.chkSendEmail.AutoCheck = False
        Me.chkSendEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmail.Location = New System.Drawing.Point(8, 190)
        Me.chkSendEmail.Name = "chkSendEmail"
        Me.chkSendEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSendEmail.Properties.Appearance.Options.UseBackColor = True
        Me.chkSendEmail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendEmail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendEmail.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendEmail.Properties.AutoHeight = False
        Me.chkSendEmail.Properties.Caption = "Send email upon receipt of a new Service Request"
        Me.chkSendEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendEmail.Size = New System.Drawing.Size(266, 19)
        Me.chkSendEmail.TabIndex = 18
        Me.chkSendEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmail.UseVisualStyleBackColor = False
        '
        'cboOverrideTemplates
        '
        Me.cboOverrideTemplates.AutoCompleteCustomSource = resources.GetObject("cboOverrideTemplates.AutoCompleteCustomSource")
        Me.cboOverrideTemplates.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboOverrideTemplates.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboOverrideTemplates.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboOverrideTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOverrideTemplates.DropDownWidth = 0
        Me.cboOverrideTemplates.DroppedDown = False
        Me.cboOverrideTemplates.FormattingEnabled = False
        Me.cboOverrideTemplates.Location = New System.Drawing.Point(238, 89)
        Me.cboOverrideTemplates.MaxDropDownItems = 7
        Me.cboOverrideTemplates.Name = "cboOverrideTemplates"
        Me.cboOverrideTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.cboOverrideTemplates.Size = New System.Drawing.Size(240, 20)
        Me.cboOverrideTemplates.Sorted = False
        Me.cboOverrideTemplates.TabIndex = 5
        Me.cboOverrideTemplates.Visible = False
        '
        'chkOverrideDefaultWOTemplate
        '
        Me.chkOverrideDefaultWOTemplate.AutoCheck = False
        Me.chkOverrideDefaultWOTemplate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOverrideDefaultWOTemplate.Location = New System.Drawing.Point(8, 91)
        Me.chkOverrideDefaultWOTemplate.Name = "chkOverrideDefaultWOTemplate"
        Me.chkOverrideDefaultWOTemplate.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOverrideDefaultWOTemplate.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOverrideDefaultWOTemplate.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOverrideDefaultWOTemplate.Properties.AutoHeight = False
        Me.chkOverrideDefaultWOTemplate.Properties.Caption = "Override Default Work Order Template"
        Me.chkOverrideDefaultWOTemplate.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOverrideDefaultWOTemplate.Size = New System.Drawing.Size(212, 19)
        Me.chkOverrideDefaultWOTemplate.TabIndex = 4
        Me.chkOverrideDefaultWOTemplate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOverrideDefaultWOTemplate.UseVisualStyleBackColor = False
        '
        'nudWOPastDue
        '
        Me.nudWOPastDue.DecimalPlaces = 0
        Me.nudWOPastDue.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudWOPastDue.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudWOPastDue.Location = New System.Drawing.Point(328, 60)
        Me.nudWOPastDue.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudWOPastDue.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudWOPastDue.Name = "nudWOPastDue"
        Me.nudWOPastDue.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.nudWOPastDue.Properties.Mask.EditMask = "N00"
        Me.nudWOPastDue.Properties.MaskSettings.Set("mask", "N00")
        Me.nudWOPastDue.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudWOPastDue.Size = New System.Drawing.Size(51, 20)
        Me.nudWOPastDue.TabIndex = 3
        Me.nudWOPastDue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudWOPastDue.ThousandsSeparator = ","
        '
        'Label50
        '
        Me.Label50.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Appearance.Options.UseBackColor = True
        Me.Label50.Location = New System.Drawing.Point(8, 63)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(314, 13)
        Me.Label50.TabIndex = 2
        Me.Label50.Text = "Default number of days until a work order is considered past due:"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAllowAdHoc
        '
        Me.chkAllowAdHoc.AutoCheck = False
        Me.chkAllowAdHoc.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowAdHoc.EditValue = True
        Me.chkAllowAdHoc.Location = New System.Drawing.Point(8, 31)
        Me.chkAllowAdHoc.Name = "chkAllowAdHoc"
        Me.chkAllowAdHoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowAdHoc.Properties.Appearance.Options.UseBackColor = True
        Me.chkAllowAdHoc.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllowAdHoc.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowAdHoc.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAllowAdHoc.Properties.AutoHeight = False
        Me.chkAllowAdHoc.Properties.Caption = "Allow entry of ad-hoc maintenance issues"
        Me.chkAllowAdHoc.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowAdHoc.Size = New System.Drawing.Size(225, 19)
        Me.chkAllowAdHoc.TabIndex = 1
        Me.chkAllowAdHoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowAdHoc.UseVisualStyleBackColor = False
        '
        'chkTrackUnitMaintenance
        '
        Me.chkTrackUnitMaintenance.AutoCheck = False
        Me.chkTrackUnitMaintenance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTrackUnitMaintenance.Location = New System.Drawing.Point(8, 6)
        Me.chkTrackUnitMaintenance.Name = "chkTrackUnitMaintenance"
        Me.chkTrackUnitMaintenance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTrackUnitMaintenance.Properties.Appearance.Options.UseBackColor = True
        Me.chkTrackUnitMaintenance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkTrackUnitMaintenance.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTrackUnitMaintenance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkTrackUnitMaintenance.Properties.AutoHeight = False
        Me.chkTrackUnitMaintenance.Properties.Caption = "Track maintenance issues on Units"
        Me.chkTrackUnitMaintenance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTrackUnitMaintenance.Size = New System.Drawing.Size(190, 19)
        Me.chkTrackUnitMaintenance.TabIndex = 0
        Me.chkTrackUnitMaintenance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTrackUnitMaintenance.UseVisualStyleBackColor = False
        '
        'tpVotingRights
        '
        Me.tpVotingRights.AutoScroll = True
        Me.tpVotingRights.Controls.Add(Me.pnlCompliance)
        Me.tpVotingRights.Controls.Add(Me.chkVRCompliance)
        Me.tpVotingRights.Controls.Add(Me.pnlLatePayment)
        Me.tpVotingRights.Controls.Add(Me.chkLatePayment)
        Me.tpVotingRights.Controls.Add(Me.Label80)
        Me.tpVotingRights.Name = "tpVotingRights"
        Me.tpVotingRights.Size = New System.Drawing.Size(866, 389)
        Me.tpVotingRights.Text = "Voting Rights"
        '
        'pnlCompliance
        '
        Me.pnlCompliance.Controls.Add(Me.cboStages)
        Me.pnlCompliance.Controls.Add(Me.Label41)
        Me.pnlCompliance.Controls.Add(Me.nudComplianceDays)
        Me.pnlCompliance.Controls.Add(Me.rOpen)
        Me.pnlCompliance.Controls.Add(Me.rStage)
        Me.pnlCompliance.Enabled = False
        Me.pnlCompliance.Location = New System.Drawing.Point(51, 225)
        Me.pnlCompliance.Name = "pnlCompliance"
        Me.pnlCompliance.Size = New System.Drawing.Size(454, 59)
        Me.pnlCompliance.TabIndex = 13
        '
        'cboStages
        '
        Me.cboStages.AutoCompleteCustomSource = resources.GetObject("cboStages.AutoCompleteCustomSource")
        Me.cboStages.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboStages.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboStages.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboStages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStages.DropDownWidth = 0
        Me.cboStages.DroppedDown = False
        Me.cboStages.Enabled = False
        Me.cboStages.FormattingEnabled = False
        Me.cboStages.Location = New System.Drawing.Point(207, 3)
        Me.cboStages.MaxDropDownItems = 7
        Me.cboStages.Name = "cboStages"
        Me.cboStages.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.cboStages.Size = New System.Drawing.Size(239, 20)
        Me.cboStages.Sorted = False
        Me.cboStages.TabIndex = 8
        '
        'Label41
        '
        Me.Label41.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Appearance.Options.UseBackColor = True
        Me.Label41.Location = New System.Drawing.Point(141, 33)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(23, 13)
        Me.Label41.TabIndex = 9
        Me.Label41.Text = "days"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudComplianceDays
        '
        Me.nudComplianceDays.DecimalPlaces = 0
        Me.nudComplianceDays.EditValue = New Decimal(New Integer() {90, 0, 0, 0})
        Me.nudComplianceDays.Enabled = False
        Me.nudComplianceDays.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudComplianceDays.Location = New System.Drawing.Point(81, 31)
        Me.nudComplianceDays.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudComplianceDays.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudComplianceDays.Name = "nudComplianceDays"
        Me.nudComplianceDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.nudComplianceDays.Properties.Mask.EditMask = "N00"
        Me.nudComplianceDays.Properties.MaskSettings.Set("mask", "N00")
        Me.nudComplianceDays.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudComplianceDays.Size = New System.Drawing.Size(58, 20)
        Me.nudComplianceDays.TabIndex = 10
        Me.nudComplianceDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudComplianceDays.ThousandsSeparator = ","
        '
        'rOpen
        '
        Me.rOpen.AutoSize = True
        Me.rOpen.BackColor = System.Drawing.Color.Transparent
        Me.rOpen.Location = New System.Drawing.Point(3, 31)
        Me.rOpen.Name = "rOpen"
        Me.rOpen.Size = New System.Drawing.Size(68, 17)
        Me.rOpen.TabIndex = 9
        Me.rOpen.TabStop = True
        Me.rOpen.Text = "Open for"
        Me.rOpen.UseVisualStyleBackColor = False
        '
        'rStage
        '
        Me.rStage.AutoSize = True
        Me.rStage.BackColor = System.Drawing.Color.Transparent
        Me.rStage.Location = New System.Drawing.Point(3, 4)
        Me.rStage.Name = "rStage"
        Me.rStage.Size = New System.Drawing.Size(188, 17)
        Me.rStage.TabIndex = 7
        Me.rStage.TabStop = True
        Me.rStage.Text = "At the following stage (or higher):"
        Me.rStage.UseVisualStyleBackColor = False
        '
        'chkVRCompliance
        '
        Me.chkVRCompliance.AutoCheck = False
        Me.chkVRCompliance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVRCompliance.Location = New System.Drawing.Point(22, 202)
        Me.chkVRCompliance.Name = "chkVRCompliance"
        Me.chkVRCompliance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkVRCompliance.Properties.Appearance.Options.UseBackColor = True
        Me.chkVRCompliance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkVRCompliance.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkVRCompliance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkVRCompliance.Properties.AutoHeight = False
        Me.chkVRCompliance.Properties.Caption = "Compliance violation is open:"
        Me.chkVRCompliance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkVRCompliance.Size = New System.Drawing.Size(164, 19)
        Me.chkVRCompliance.TabIndex = 12
        Me.chkVRCompliance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVRCompliance.UseVisualStyleBackColor = False
        '
        'pnlLatePayment
        '
        Me.pnlLatePayment.Controls.Add(Me.txtMinimumOwed)
        Me.pnlLatePayment.Controls.Add(Me.Label76)
        Me.pnlLatePayment.Controls.Add(Me.nudLateDays)
        Me.pnlLatePayment.Controls.Add(Me.Label77)
        Me.pnlLatePayment.Controls.Add(Me.clstPostingCodes)
        Me.pnlLatePayment.Controls.Add(Me.Label78)
        Me.pnlLatePayment.Controls.Add(Me.clstTransactionAccounts)
        Me.pnlLatePayment.Controls.Add(Me.Label79)
        Me.pnlLatePayment.Enabled = False
        Me.pnlLatePayment.Location = New System.Drawing.Point(51, 56)
        Me.pnlLatePayment.Name = "pnlLatePayment"
        Me.pnlLatePayment.Size = New System.Drawing.Size(728, 118)
        Me.pnlLatePayment.TabIndex = 11
        '
        'txtMinimumOwed
        '
        Me.txtMinimumOwed.AcceptsReturn = False
        Me.txtMinimumOwed.AutoCompleteCustomSource = Nothing
        Me.txtMinimumOwed.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMinimumOwed.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMinimumOwed.EditValue = "0"
        Me.txtMinimumOwed.Location = New System.Drawing.Point(6, 64)
        Me.txtMinimumOwed.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMinimumOwed.Name = "txtMinimumOwed"
        Me.txtMinimumOwed.PasswordChar = ""
        Me.txtMinimumOwed.ShortCutsEnabled = False
        Me.txtMinimumOwed.Size = New System.Drawing.Size(58, 20)
        Me.txtMinimumOwed.TabIndex = 3
        Me.txtMinimumOwed.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label76
        '
        Me.Label76.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label76.Appearance.Options.UseBackColor = True
        Me.Label76.Location = New System.Drawing.Point(3, 48)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(53, 13)
        Me.Label76.TabIndex = 8
        Me.Label76.Text = "Minimum $:"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    End Sub

End Class
