<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKBOverride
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKBOverride))
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim OptionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblItem = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rDefaultStructural = New DevExpress.XtraEditors.CheckEdit()
        Me.rDefaultBehavioral = New DevExpress.XtraEditors.CheckEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDefaultRequiredAction = New ControlsLib.BMMultiLineTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkDefaultDisplayInQP = New ControlsLib.TGCheckBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.dgOverrides = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.llEditOverride = New ControlsLib.DJLinkLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.llDeleteOverride = New ControlsLib.DJLinkLabel()
        Me.llAddOverride = New ControlsLib.DJLinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboNPs = New ControlsLib.BMComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnlMV = New System.Windows.Forms.Panel()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.chkDefaultReopenViolation = New ControlsLib.TGCheckBox()
        Me.dgNP = New ControlsLib.DJDataGridView()
        Me.colSendLetter = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtDefaultNP = New ControlsLib.DJTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDefaultReopenViolationFrom = New ControlsLib.DJTextBox()
        Me.txtDefaultReopenViolationDays = New ControlsLib.DJTextBox()
        Me.pnlMScore = New System.Windows.Forms.Panel()
        Me.txtDefaultScore = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtRequiredAction = New DevExpress.XtraEditors.MemoEdit()
        Me.pnlCV = New System.Windows.Forms.Panel()
        Me.nudReopenViolation = New DevExpress.XtraEditors.SpinEdit()
        Me.cboReopenViolation = New ControlsLib.BMComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.chkReopenViolation = New ControlsLib.TGCheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rStructural = New DevExpress.XtraEditors.CheckEdit()
        Me.rBehavioral = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlCScore = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboScore = New ControlsLib.BMComboBox()
        Me.chkDisplayInQP = New ControlsLib.TGCheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnRestoreDefaults = New ControlsLib.DJButton()
        Me.spMain = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        Me.GroupBox2.SuspendLayout()
        CType(Me.rDefaultStructural.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rDefaultBehavioral.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultRequiredAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultDisplayInQP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultDisplayInQP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgOverrides, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNPs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNPs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlMV.SuspendLayout()
        CType(Me.chkDefaultReopenViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultReopenViolation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgNP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultNP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultReopenViolationFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultReopenViolationDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMScore.SuspendLayout()
        CType(Me.txtDefaultScore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.txtRequiredAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCV.SuspendLayout()
        CType(Me.nudReopenViolation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboReopenViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboReopenViolation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReopenViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReopenViolation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.rStructural.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rBehavioral.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCScore.SuspendLayout()
        CType(Me.cboScore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboScore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayInQP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayInQP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.btnRestoreDefaults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Category:"
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.Location = New System.Drawing.Point(62, 6)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(66, 13)
        Me.lblCategory.TabIndex = 1
        Me.lblCategory.Text = "<category>"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Item:"
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Location = New System.Drawing.Point(62, 26)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(43, 13)
        Me.lblItem.TabIndex = 3
        Me.lblItem.Text = "<item>"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.rDefaultStructural)
        Me.GroupBox2.Controls.Add(Me.rDefaultBehavioral)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(286, 61)
        Me.GroupBox2.TabIndex = 65
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Type"
        '
        'rDefaultStructural
        '
        Me.rDefaultStructural.Location = New System.Drawing.Point(12, 34)
        Me.rDefaultStructural.Name = "rDefaultStructural"
        Me.rDefaultStructural.Properties.Caption = "Structural  (transfers to new owner)"
        Me.rDefaultStructural.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rDefaultStructural.Properties.RadioGroupIndex = 0
        Me.rDefaultStructural.Properties.ReadOnly = True
        Me.rDefaultStructural.Size = New System.Drawing.Size(268, 19)
        Me.rDefaultStructural.TabIndex = 5
        Me.rDefaultStructural.TabStop = False
        '
        'rDefaultBehavioral
        '
        Me.rDefaultBehavioral.Location = New System.Drawing.Point(12, 16)
        Me.rDefaultBehavioral.Name = "rDefaultBehavioral"
        Me.rDefaultBehavioral.Properties.Caption = "Behavioral  (does not transfer with owner change)"
        Me.rDefaultBehavioral.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rDefaultBehavioral.Properties.RadioGroupIndex = 0
        Me.rDefaultBehavioral.Properties.ReadOnly = True
        Me.rDefaultBehavioral.Size = New System.Drawing.Size(268, 19)
        Me.rDefaultBehavioral.TabIndex = 4
        Me.rDefaultBehavioral.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(9, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 13)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "Required Action:"
        '
        'txtDefaultRequiredAction
        '
        Me.txtDefaultRequiredAction.AcceptsReturn = True
        Me.txtDefaultRequiredAction.AcceptsTab = False
        Me.txtDefaultRequiredAction.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultRequiredAction.Location = New System.Drawing.Point(12, 83)
        Me.txtDefaultRequiredAction.MultiLine = True
        Me.txtDefaultRequiredAction.Name = "txtDefaultRequiredAction"
        Me.txtDefaultRequiredAction.Properties.ReadOnly = True
        Me.txtDefaultRequiredAction.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDefaultRequiredAction.Size = New System.Drawing.Size(368, 138)
        Me.txtDefaultRequiredAction.TabIndex = 61
        Me.txtDefaultRequiredAction.WordWrap = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(6, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "Severity Score:"
        '
        'chkDefaultDisplayInQP
        '
        Me.chkDefaultDisplayInQP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDefaultDisplayInQP.AutoCheck = False
        Me.chkDefaultDisplayInQP.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDefaultDisplayInQP.Enabled = False
        Me.chkDefaultDisplayInQP.Location = New System.Drawing.Point(12, 36)
        Me.chkDefaultDisplayInQP.Name = "chkDefaultDisplayInQP"
        Me.chkDefaultDisplayInQP.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDefaultDisplayInQP.Properties.Appearance.Options.UseBackColor = True
        Me.chkDefaultDisplayInQP.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDefaultDisplayInQP.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefaultDisplayInQP.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDefaultDisplayInQP.Properties.AutoHeight = False
        Me.chkDefaultDisplayInQP.Properties.Caption = "Display in Quick Picker"
        Me.chkDefaultDisplayInQP.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefaultDisplayInQP.Size = New System.Drawing.Size(206, 19)
        Me.chkDefaultDisplayInQP.TabIndex = 66
        Me.chkDefaultDisplayInQP.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDefaultDisplayInQP.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 2
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(635, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 68
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(4, "RightArrowHS.png")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 3
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(715, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 67
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'dgOverrides
        '
        Me.dgOverrides.AllowGridPopupMenu = True
        Me.dgOverrides.AllowUserToAddRows = False
        Me.dgOverrides.AllowUserToDeleteRows = False
        Me.dgOverrides.AllowUserToEditRows = False
        Me.dgOverrides.AllowUserToOrderColumns = False
        Me.dgOverrides.AllowUserToResizeColumns = False
        Me.dgOverrides.AllowUserToResizeRows = False
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.LightGoldenrodYellow
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.Color.White
        Me.dgOverrides.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
        Me.dgOverrides.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgOverrides.AutoSelectFirstRow = True
        Me.dgOverrides.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgOverrides.BackGroundColor = System.Drawing.Color.Empty
        Me.dgOverrides.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgOverrides.Cells = Nothing
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgOverrides.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgOverrides.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgOverrides.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn3, Me.Column1, Me.Column2, Me.Column3})
        Me.dgOverrides.CurrentCell = Nothing
        Me.dgOverrides.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgOverrides.CustomDraw = False
        Me.dgOverrides.CustomSort = False
        Me.dgOverrides.DisableColumnChanging = False
        Me.dgOverrides.DisableReorder = False
        Me.dgOverrides.ExtraViewSettingsString = ""
        Me.dgOverrides.Location = New System.Drawing.Point(7, 213)
        Me.dgOverrides.MultiSelect = False
        Me.dgOverrides.Name = "dgOverrides"
        Me.dgOverrides.ReadOnly = False
        Me.dgOverrides.RowHeadersVisible = False
        Me.dgOverrides.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgOverrides.Rows = CType(resources.GetObject("dgOverrides.Rows"), System.Collections.ArrayList)
        Me.dgOverrides.RowsDefaultCellStyle = Nothing
        Me.dgOverrides.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgOverrides.SelectionMode = True
        Me.dgOverrides.ShowEditingIcon = False
        Me.dgOverrides.Size = New System.Drawing.Size(367, 106)
        Me.dgOverrides.TabIndex = 75
        Me.dgOverrides.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Action"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Template"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Follow Up"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column2.HeaderText = "Fine"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle14
        Me.Column3.HeaderText = "Assess"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'llEditOverride
        '
        Me.llEditOverride.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llEditOverride.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llEditOverride.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llEditOverride.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.llEditOverride.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llEditOverride.LinkColor = System.Drawing.Color.Blue
        Me.llEditOverride.Location = New System.Drawing.Point(305, 197)
        Me.llEditOverride.Name = "llEditOverride"
        Me.llEditOverride.Size = New System.Drawing.Size(18, 13)
        Me.llEditOverride.TabIndex = 73
        Me.llEditOverride.TabStop = True
        Me.llEditOverride.Text = "Edit"
        Me.llEditOverride.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(296, 197)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(11, 13)
        Me.Label7.TabIndex = 74
        Me.Label7.Text = "|"
        '
        'llDeleteOverride
        '
        Me.llDeleteOverride.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llDeleteOverride.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llDeleteOverride.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llDeleteOverride.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.llDeleteOverride.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llDeleteOverride.LinkColor = System.Drawing.Color.Blue
        Me.llDeleteOverride.Location = New System.Drawing.Point(337, 197)
        Me.llDeleteOverride.Name = "llDeleteOverride"
        Me.llDeleteOverride.Size = New System.Drawing.Size(31, 13)
        Me.llDeleteOverride.TabIndex = 70
        Me.llDeleteOverride.TabStop = True
        Me.llDeleteOverride.Text = "Delete"
        Me.llDeleteOverride.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llAddOverride
        '
        Me.llAddOverride.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llAddOverride.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llAddOverride.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llAddOverride.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.llAddOverride.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llAddOverride.LinkColor = System.Drawing.Color.Blue
        Me.llAddOverride.Location = New System.Drawing.Point(272, 197)
        Me.llAddOverride.Name = "llAddOverride"
        Me.llAddOverride.Size = New System.Drawing.Size(19, 13)
        Me.llAddOverride.TabIndex = 69
        Me.llAddOverride.TabStop = True
        Me.llAddOverride.Text = "Add"
        Me.llAddOverride.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(4, 197)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(212, 13)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "Overrides to Selected Notification Process:"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(329, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(11, 13)
        Me.Label8.TabIndex = 72
        Me.Label8.Text = "|"
        '
        'cboNPs
        '
        Me.cboNPs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNPs.AutoCompleteCustomSource = resources.GetObject("cboNPs.AutoCompleteCustomSource")
        Me.cboNPs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboNPs.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboNPs.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboNPs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboNPs.DropDownWidth = 0
        Me.cboNPs.DroppedDown = False
        Me.cboNPs.FormattingEnabled = False
        Me.cboNPs.Location = New System.Drawing.Point(7, 165)
        Me.cboNPs.MaxDropDownItems = 10
        Me.cboNPs.Name = "cboNPs"
        Me.cboNPs.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNPs.Properties.DropDownRows = 10
        Me.cboNPs.Size = New System.Drawing.Size(367, 20)
        Me.cboNPs.Sorted = False
        Me.cboNPs.TabIndex = 76
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(3, 149)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(149, 13)
        Me.Label9.TabIndex = 77
        Me.Label9.Text = "Selected Notification Process:"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 47)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlMV)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlMScore)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkDefaultDisplayInQP)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtDefaultRequiredAction)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel3)
        Me.SplitContainer1.Size = New System.Drawing.Size(792, 556)
        Me.SplitContainer1.SplitterDistance = 396
        Me.SplitContainer1.TabIndex = 78
        '
        'pnlMV
        '
        Me.pnlMV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMV.BackColor = System.Drawing.Color.Transparent
        Me.pnlMV.Controls.Add(Me.Label38)
        Me.pnlMV.Controls.Add(Me.chkDefaultReopenViolation)
        Me.pnlMV.Controls.Add(Me.dgNP)
        Me.pnlMV.Controls.Add(Me.txtDefaultNP)
        Me.pnlMV.Controls.Add(Me.Label10)
        Me.pnlMV.Controls.Add(Me.GroupBox2)
        Me.pnlMV.Controls.Add(Me.txtDefaultReopenViolationFrom)
        Me.pnlMV.Controls.Add(Me.txtDefaultReopenViolationDays)
        Me.pnlMV.Location = New System.Drawing.Point(7, 227)
        Me.pnlMV.Name = "pnlMV"
        Me.pnlMV.Size = New System.Drawing.Size(383, 328)
        Me.pnlMV.TabIndex = 89
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(106, 104)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(55, 13)
        Me.Label38.TabIndex = 82
        Me.Label38.Text = "days from"
        '
        'chkDefaultReopenViolation
        '
        Me.chkDefaultReopenViolation.AutoCheck = False
        Me.chkDefaultReopenViolation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefaultReopenViolation.Enabled = False
        Me.chkDefaultReopenViolation.Location = New System.Drawing.Point(7, 77)
        Me.chkDefaultReopenViolation.Name = "chkDefaultReopenViolation"
        Me.chkDefaultReopenViolation.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDefaultReopenViolation.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkDefaultReopenViolation.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDefaultReopenViolation.Properties.AutoHeight = False
        Me.chkDefaultReopenViolation.Properties.Caption = "Violations should be reopened if reoccurance is within:"
        Me.chkDefaultReopenViolation.Size = New System.Drawing.Size(317, 19)
        Me.chkDefaultReopenViolation.TabIndex = 84
        Me.chkDefaultReopenViolation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefaultReopenViolation.UseVisualStyleBackColor = False
        '
        'dgNP
        '
        Me.dgNP.AllowGridPopupMenu = True
        Me.dgNP.AllowUserToAddRows = False
        Me.dgNP.AllowUserToDeleteRows = False
        Me.dgNP.AllowUserToEditRows = False
        Me.dgNP.AllowUserToOrderColumns = False
        Me.dgNP.AllowUserToResizeColumns = False
        Me.dgNP.AllowUserToResizeRows = False
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgNP.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dgNP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgNP.AutoSelectFirstRow = True
        Me.dgNP.AutoSizeColumnsMode = Nothing
        Me.dgNP.BackGroundColor = System.Drawing.Color.Empty
        Me.dgNP.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgNP.Cells = Nothing
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgNP.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgNP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgNP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSendLetter, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12})
        Me.dgNP.CurrentCell = Nothing
        Me.dgNP.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgNP.CustomDraw = False
        Me.dgNP.CustomSort = False
        Me.dgNP.DisableColumnChanging = False
        Me.dgNP.DisableReorder = False
        Me.dgNP.ExtraViewSettingsString = ""
        Me.dgNP.Location = New System.Drawing.Point(7, 198)
        Me.dgNP.MultiSelect = False
        Me.dgNP.Name = "dgNP"
        Me.dgNP.ReadOnly = False
        Me.dgNP.RowHeadersVisible = False
        Me.dgNP.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgNP.Rows = CType(resources.GetObject("dgNP.Rows"), System.Collections.ArrayList)
        Me.dgNP.RowsDefaultCellStyle = Nothing
        Me.dgNP.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgNP.SelectionMode = True
        Me.dgNP.ShowEditingIcon = False
        Me.dgNP.Size = New System.Drawing.Size(368, 121)
        Me.dgNP.TabIndex = 78
        Me.dgNP.ViewSettingsFolderName = "Caliber"
        '
        'colSendLetter
        '
        Me.colSendLetter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSendLetter.DefaultCellStyle = DataGridViewCellStyle17
        Me.colSendLetter.HeaderText = "Send Letter"
        Me.colSendLetter.MinimumWidth = 70
        Me.colSendLetter.Name = "colSendLetter"
        Me.colSendLetter.ReadOnly = True
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridViewTextBoxColumn9.HeaderText = "Template"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewTextBoxColumn10.HeaderText = "Next Action Days"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewCheckBoxColumn1.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Assess Fine"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.ReadOnly = True
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTextBoxColumn11.HeaderText = "Fine Amount"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn12.HeaderText = ""
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'txtDefaultNP
        '
        Me.txtDefaultNP.AcceptsReturn = False
        Me.txtDefaultNP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultNP.AutoCompleteCustomSource = Nothing
        Me.txtDefaultNP.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultNP.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDefaultNP.Location = New System.Drawing.Point(7, 166)
        Me.txtDefaultNP.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultNP.Name = "txtDefaultNP"
        Me.txtDefaultNP.PasswordChar = ""
        Me.txtDefaultNP.Properties.ReadOnly = True
        Me.txtDefaultNP.ShortCutsEnabled = False
        Me.txtDefaultNP.Size = New System.Drawing.Size(368, 20)
        Me.txtDefaultNP.TabIndex = 77
        Me.txtDefaultNP.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(7, 150)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(204, 13)
        Me.Label10.TabIndex = 76
        Me.Label10.Text = "Default Notification Process for this Client:"
        '
        'txtDefaultReopenViolationFrom
        '
        Me.txtDefaultReopenViolationFrom.AcceptsReturn = False
        Me.txtDefaultReopenViolationFrom.AutoCompleteCustomSource = Nothing
        Me.txtDefaultReopenViolationFrom.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultReopenViolationFrom.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDefaultReopenViolationFrom.Location = New System.Drawing.Point(162, 101)
        Me.txtDefaultReopenViolationFrom.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultReopenViolationFrom.Name = "txtDefaultReopenViolationFrom"
        Me.txtDefaultReopenViolationFrom.PasswordChar = ""
        Me.txtDefaultReopenViolationFrom.Properties.ReadOnly = True
        Me.txtDefaultReopenViolationFrom.ShortCutsEnabled = False
        Me.txtDefaultReopenViolationFrom.Size = New System.Drawing.Size(121, 20)
        Me.txtDefaultReopenViolationFrom.TabIndex = 86
        Me.txtDefaultReopenViolationFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtDefaultReopenViolationDays
        '
        Me.txtDefaultReopenViolationDays.AcceptsReturn = False
        Me.txtDefaultReopenViolationDays.AutoCompleteCustomSource = Nothing
        Me.txtDefaultReopenViolationDays.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultReopenViolationDays.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDefaultReopenViolationDays.Location = New System.Drawing.Point(49, 101)
        Me.txtDefaultReopenViolationDays.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultReopenViolationDays.Name = "txtDefaultReopenViolationDays"
        Me.txtDefaultReopenViolationDays.PasswordChar = ""
        Me.txtDefaultReopenViolationDays.Properties.ReadOnly = True
        Me.txtDefaultReopenViolationDays.ShortCutsEnabled = False
        Me.txtDefaultReopenViolationDays.Size = New System.Drawing.Size(52, 20)
        Me.txtDefaultReopenViolationDays.TabIndex = 87
        Me.txtDefaultReopenViolationDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'pnlMScore
        '
        Me.pnlMScore.BackColor = System.Drawing.Color.Transparent
        Me.pnlMScore.Controls.Add(Me.Label4)
        Me.pnlMScore.Controls.Add(Me.txtDefaultScore)
        Me.pnlMScore.Location = New System.Drawing.Point(247, 27)
        Me.pnlMScore.Name = "pnlMScore"
        Me.pnlMScore.Size = New System.Drawing.Size(142, 39)
        Me.pnlMScore.TabIndex = 88
        '
        'txtDefaultScore
        '
        Me.txtDefaultScore.AcceptsReturn = False
        Me.txtDefaultScore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultScore.AutoCompleteCustomSource = Nothing
        Me.txtDefaultScore.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultScore.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDefaultScore.Location = New System.Drawing.Point(91, 7)
        Me.txtDefaultScore.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultScore.Name = "txtDefaultScore"
        Me.txtDefaultScore.PasswordChar = ""
        Me.txtDefaultScore.Properties.ReadOnly = True
        Me.txtDefaultScore.ShortCutsEnabled = False
        Me.txtDefaultScore.Size = New System.Drawing.Size(42, 20)
        Me.txtDefaultScore.TabIndex = 80
        Me.txtDefaultScore.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(6, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(272, 16)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Default Settings for this KnowledgeBase Item"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.txtRequiredAction)
        Me.Panel3.Controls.Add(Me.pnlCV)
        Me.Panel3.Controls.Add(Me.pnlCScore)
        Me.Panel3.Controls.Add(Me.chkDisplayInQP)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Location = New System.Drawing.Point(1, 1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(387, 555)
        Me.Panel3.TabIndex = 85
        '
        'txtRequiredAction
        '
        Me.txtRequiredAction.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRequiredAction.Location = New System.Drawing.Point(10, 82)
        Me.txtRequiredAction.Name = "txtRequiredAction"
        Me.spMain.SetShowSpellCheckMenu(Me.txtRequiredAction, True)
        Me.txtRequiredAction.Size = New System.Drawing.Size(367, 137)
        Me.spMain.SetSpellCheckerOptions(Me.txtRequiredAction, OptionsSpelling2)
        Me.txtRequiredAction.TabIndex = 91
        '
        'pnlCV
        '
        Me.pnlCV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCV.BackColor = System.Drawing.Color.Transparent
        Me.pnlCV.Controls.Add(Me.nudReopenViolation)
        Me.pnlCV.Controls.Add(Me.cboReopenViolation)
        Me.pnlCV.Controls.Add(Me.Label17)
        Me.pnlCV.Controls.Add(Me.chkReopenViolation)
        Me.pnlCV.Controls.Add(Me.GroupBox1)
        Me.pnlCV.Controls.Add(Me.llEditOverride)
        Me.pnlCV.Controls.Add(Me.Label6)
        Me.pnlCV.Controls.Add(Me.Label7)
        Me.pnlCV.Controls.Add(Me.Label9)
        Me.pnlCV.Controls.Add(Me.dgOverrides)
        Me.pnlCV.Controls.Add(Me.llDeleteOverride)
        Me.pnlCV.Controls.Add(Me.cboNPs)
        Me.pnlCV.Controls.Add(Me.llAddOverride)
        Me.pnlCV.Controls.Add(Me.Label8)
        Me.pnlCV.Location = New System.Drawing.Point(3, 225)
        Me.pnlCV.Name = "pnlCV"
        Me.pnlCV.Size = New System.Drawing.Size(382, 328)
        Me.pnlCV.TabIndex = 90
        '
        'nudReopenViolation
        '
        Me.nudReopenViolation.EditValue = New Decimal(New Integer() {90, 0, 0, 0})
        Me.nudReopenViolation.Enabled = False
        Me.nudReopenViolation.Location = New System.Drawing.Point(47, 99)
        Me.nudReopenViolation.Name = "nudReopenViolation"
        Me.nudReopenViolation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudReopenViolation.Properties.IsFloatValue = False
        Me.nudReopenViolation.Properties.Mask.EditMask = "N00"
        Me.nudReopenViolation.Properties.Mask.ShowPlaceHolders = False
        Me.nudReopenViolation.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudReopenViolation.Size = New System.Drawing.Size(52, 20)
        Me.nudReopenViolation.TabIndex = 89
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
        Me.cboReopenViolation.Location = New System.Drawing.Point(162, 100)
        Me.cboReopenViolation.MaxDropDownItems = 10
        Me.cboReopenViolation.Name = "cboReopenViolation"
        Me.cboReopenViolation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboReopenViolation.Properties.DropDownRows = 10
        Me.cboReopenViolation.Properties.Items.AddRange(New Object() {"Date Closed", "Violation Date"})
        Me.cboReopenViolation.Size = New System.Drawing.Size(121, 20)
        Me.cboReopenViolation.Sorted = False
        Me.cboReopenViolation.TabIndex = 87
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(105, 103)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(55, 13)
        Me.Label17.TabIndex = 86
        Me.Label17.Text = "days from"
        '
        'chkReopenViolation
        '
        Me.chkReopenViolation.AutoCheck = False
        Me.chkReopenViolation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReopenViolation.Location = New System.Drawing.Point(7, 77)
        Me.chkReopenViolation.Name = "chkReopenViolation"
        Me.chkReopenViolation.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkReopenViolation.Properties.Appearance.Options.UseBackColor = True
        Me.chkReopenViolation.Properties.Appearance.Options.UseTextOptions = True
        Me.chkReopenViolation.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkReopenViolation.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkReopenViolation.Properties.AutoHeight = False
        Me.chkReopenViolation.Properties.Caption = "Violations should be reopened if reoccurance is within:"
        Me.chkReopenViolation.Size = New System.Drawing.Size(311, 19)
        Me.chkReopenViolation.TabIndex = 88
        Me.chkReopenViolation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReopenViolation.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.rStructural)
        Me.GroupBox1.Controls.Add(Me.rBehavioral)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(286, 61)
        Me.GroupBox1.TabIndex = 83
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Type"
        '
        'rStructural
        '
        Me.rStructural.Location = New System.Drawing.Point(12, 34)
        Me.rStructural.Name = "rStructural"
        Me.rStructural.Properties.Caption = "Structural  (transfers to new owner)"
        Me.rStructural.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rStructural.Properties.RadioGroupIndex = 1
        Me.rStructural.Size = New System.Drawing.Size(268, 19)
        Me.rStructural.TabIndex = 3
        Me.rStructural.TabStop = False
        '
        'rBehavioral
        '
        Me.rBehavioral.Location = New System.Drawing.Point(12, 16)
        Me.rBehavioral.Name = "rBehavioral"
        Me.rBehavioral.Properties.Caption = "Behavioral  (does not transfer with owner change)"
        Me.rBehavioral.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rBehavioral.Properties.RadioGroupIndex = 1
        Me.rBehavioral.Size = New System.Drawing.Size(268, 19)
        Me.rBehavioral.TabIndex = 2
        Me.rBehavioral.TabStop = False
        '
        'pnlCScore
        '
        Me.pnlCScore.BackColor = System.Drawing.Color.Transparent
        Me.pnlCScore.Controls.Add(Me.Label12)
        Me.pnlCScore.Controls.Add(Me.cboScore)
        Me.pnlCScore.Location = New System.Drawing.Point(247, 27)
        Me.pnlCScore.Name = "pnlCScore"
        Me.pnlCScore.Size = New System.Drawing.Size(138, 38)
        Me.pnlCScore.TabIndex = 89
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(4, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 81
        Me.Label12.Text = "Severity Score:"
        '
        'cboScore
        '
        Me.cboScore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboScore.AutoCompleteCustomSource = resources.GetObject("cboScore.AutoCompleteCustomSource")
        Me.cboScore.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboScore.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboScore.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboScore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScore.DropDownWidth = 0
        Me.cboScore.DroppedDown = False
        Me.cboScore.FormattingEnabled = False
        Me.cboScore.Location = New System.Drawing.Point(88, 6)
        Me.cboScore.MaxDropDownItems = 10
        Me.cboScore.Name = "cboScore"
        Me.cboScore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboScore.Properties.DropDownRows = 10
        Me.cboScore.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cboScore.Size = New System.Drawing.Size(42, 20)
        Me.cboScore.Sorted = False
        Me.cboScore.TabIndex = 82
        '
        'chkDisplayInQP
        '
        Me.chkDisplayInQP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDisplayInQP.AutoCheck = False
        Me.chkDisplayInQP.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDisplayInQP.Location = New System.Drawing.Point(10, 35)
        Me.chkDisplayInQP.Name = "chkDisplayInQP"
        Me.chkDisplayInQP.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayInQP.Properties.Appearance.Options.UseBackColor = True
        Me.chkDisplayInQP.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDisplayInQP.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDisplayInQP.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDisplayInQP.Properties.AutoHeight = False
        Me.chkDisplayInQP.Properties.Caption = "Display in Quick Picker"
        Me.chkDisplayInQP.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDisplayInQP.Size = New System.Drawing.Size(141, 19)
        Me.chkDisplayInQP.TabIndex = 84
        Me.chkDisplayInQP.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDisplayInQP.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(6, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(87, 13)
        Me.Label13.TabIndex = 79
        Me.Label13.Text = "Required Action:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkRed
        Me.Label11.Location = New System.Drawing.Point(5, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(238, 16)
        Me.Label11.TabIndex = 78
        Me.Label11.Text = "Overrides for this KnowledgeBase Item"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblItem)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblCategory)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(792, 47)
        Me.Panel1.TabIndex = 79
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.btnRestoreDefaults)
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 603)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(792, 40)
        Me.Panel2.TabIndex = 80
        '
        'btnRestoreDefaults
        '
        Me.btnRestoreDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRestoreDefaults.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRestoreDefaults.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRestoreDefaults.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRestoreDefaults.ImageIndex = 4
        Me.btnRestoreDefaults.ImageKey = ""
        Me.btnRestoreDefaults.ImageList = Me.ImageList1
        Me.btnRestoreDefaults.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnRestoreDefaults.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnRestoreDefaults.Location = New System.Drawing.Point(7, 6)
        Me.btnRestoreDefaults.Name = "btnRestoreDefaults"
        Me.btnRestoreDefaults.Size = New System.Drawing.Size(125, 27)
        Me.btnRestoreDefaults.TabIndex = 69
        Me.btnRestoreDefaults.Text = " Restore Defaults"
        Me.btnRestoreDefaults.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRestoreDefaults.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRestoreDefaults.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRestoreDefaults.UseVisualStyleBackColor = False
        '
        'spMain
        '
        Me.spMain.CheckAsYouTypeOptions.CheckControlsInParentContainer = True
        Me.spMain.Culture = New System.Globalization.CultureInfo("en-US")
        Me.spMain.ParentContainer = Me.txtRequiredAction
        Me.spMain.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand
        Me.spMain.SpellingFormType = DevExpress.XtraSpellChecker.SpellingFormType.Word
        '
        'frmKBOverride
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(792, 643)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmKBOverride"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "KnowledgeBase Item Client Overrides"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.rDefaultStructural.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rDefaultBehavioral.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultRequiredAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultDisplayInQP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultDisplayInQP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgOverrides, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNPs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNPs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlMV.ResumeLayout(False)
        Me.pnlMV.PerformLayout()
        CType(Me.chkDefaultReopenViolation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultReopenViolation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgNP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultNP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultReopenViolationFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultReopenViolationDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMScore.ResumeLayout(False)
        Me.pnlMScore.PerformLayout()
        CType(Me.txtDefaultScore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.txtRequiredAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCV.ResumeLayout(False)
        Me.pnlCV.PerformLayout()
        CType(Me.nudReopenViolation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboReopenViolation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboReopenViolation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReopenViolation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReopenViolation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.rStructural.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rBehavioral.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCScore.ResumeLayout(False)
        Me.pnlCScore.PerformLayout()
        CType(Me.cboScore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboScore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayInQP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayInQP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.btnRestoreDefaults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents lblCategory As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents lblItem As System.Windows.Forms.Label
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents txtDefaultRequiredAction As ControlsLib.BMMultiLineTextBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents chkDefaultDisplayInQP As ControlsLib.TGCheckBox
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnClose As ControlsLib.DJButton
    Private WithEvents dgOverrides As ControlsLib.DJDataGridView
    Private WithEvents llEditOverride As ControlsLib.DJLinkLabel
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents llDeleteOverride As ControlsLib.DJLinkLabel
    Private WithEvents llAddOverride As ControlsLib.DJLinkLabel
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents cboNPs As ControlsLib.BMComboBox
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents txtDefaultNP As ControlsLib.DJTextBox
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents chkDisplayInQP As ControlsLib.TGCheckBox
    Private WithEvents Label12 As System.Windows.Forms.Label
    Private WithEvents cboScore As ControlsLib.BMComboBox
    Private WithEvents Label13 As System.Windows.Forms.Label
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents dgNP As ControlsLib.DJDataGridView
    Private WithEvents txtDefaultScore As ControlsLib.DJTextBox
    Private WithEvents Panel3 As System.Windows.Forms.Panel
    Private WithEvents btnRestoreDefaults As ControlsLib.DJButton
    Private WithEvents colSendLetter As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Label38 As System.Windows.Forms.Label
    Private WithEvents chkDefaultReopenViolation As ControlsLib.TGCheckBox
    Private WithEvents cboReopenViolation As ControlsLib.BMComboBox
    Private WithEvents Label17 As System.Windows.Forms.Label
    Private WithEvents chkReopenViolation As ControlsLib.TGCheckBox
    Private WithEvents txtDefaultReopenViolationFrom As ControlsLib.DJTextBox
    Private WithEvents txtDefaultReopenViolationDays As ControlsLib.DJTextBox
    Private WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents pnlMV As System.Windows.Forms.Panel
    Private WithEvents pnlMScore As System.Windows.Forms.Panel
    Private WithEvents pnlCV As System.Windows.Forms.Panel
    Private WithEvents pnlCScore As System.Windows.Forms.Panel
    Private WithEvents txtRequiredAction As DevExpress.XtraEditors.MemoEdit
    Private WithEvents rDefaultBehavioral As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rDefaultStructural As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rBehavioral As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rStructural As DevExpress.XtraEditors.CheckEdit
    Private WithEvents spMain As DevExpress.XtraSpellChecker.SpellChecker
    Private WithEvents nudReopenViolation As DevExpress.XtraEditors.SpinEdit
End Class
