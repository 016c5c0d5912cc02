<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSignInSheetOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSignInSheetOptions))
        Me.btnNext = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkClientName = New ControlsLib.TGCheckBox()
        Me.chkTitle = New ControlsLib.TGCheckBox()
        Me.txtTitle = New ControlsLib.DJTextBox()
        Me.chkDate = New ControlsLib.TGCheckBox()
        Me.rDateLong = New ControlsLib.BMRadioButton()
        Me.rDateShort = New ControlsLib.BMRadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.clstColumns = New ControlsLib.TGCheckedListBox()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rSortAddress = New ControlsLib.BMRadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudRowsPerPage = New ControlsLib.DJNumericUpDown()
        Me.pnlDate = New System.Windows.Forms.Panel()
        Me.dpDate = New ControlsLib.BMDatePicker()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rSortMailingAddress = New ControlsLib.BMRadioButton()
        Me.rSortStartDate = New ControlsLib.BMRadioButton()
        Me.rSortNone = New ControlsLib.BMRadioButton()
        Me.rSortLotNumber = New ControlsLib.BMRadioButton()
        Me.chkSortName = New ControlsLib.TGCheckBox()
        Me.chkLastNameFirst = New ControlsLib.TGCheckBox()
        Me.chkGroupNames = New ControlsLib.TGCheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudSigLineGap = New ControlsLib.DJNumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkFlagDelinquent = New ControlsLib.TGCheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nudFontSize = New ControlsLib.DJNumericUpDown()
        Me.chkSplitByGroups = New ControlsLib.TGCheckBox()
        Me.gDistrictNumber = New System.Windows.Forms.GroupBox()
        Me.cboDistrictNumbers = New ControlsLib.BMComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlOptionalSort = New System.Windows.Forms.Panel()
        Me.chkPageBreakLastName = New ControlsLib.TGCheckBox()
        Me.chkHideCredits = New ControlsLib.TGCheckBox()
        Me.bwRun = New System.ComponentModel.BackgroundWorker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.cbActualDelinqFlag = New ControlsLib.TGCheckBox()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRowsPerPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRowsPerPage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDate.SuspendLayout()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.chkSortName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSortName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLastNameFirst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLastNameFirst.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupNames.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSigLineGap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSigLineGap.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFlagDelinquent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFlagDelinquent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFontSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSplitByGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSplitByGroups.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gDistrictNumber.SuspendLayout()
        CType(Me.cboDistrictNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDistrictNumbers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptionalSort.SuspendLayout()
        CType(Me.chkPageBreakLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPageBreakLastName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideCredits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideCredits.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbActualDelinqFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbActualDelinqFlag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.ImageKey = ""
        Me.btnNext.ImageOptions.ImageIndex = 3
        Me.btnNext.ImageOptions.ImageList = Me.ImageList1
        Me.btnNext.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNext.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnNext.Location = New System.Drawing.Point(265, 486)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(74, 27)
        Me.btnNext.TabIndex = 117
        Me.btnNext.Text = " Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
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
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(345, 486)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 116
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 118
        Me.Label1.Text = "Title Options:"
        '
        'chkClientName
        '
        Me.chkClientName.AutoCheck = False
        Me.chkClientName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientName.EditValue = True
        Me.chkClientName.Location = New System.Drawing.Point(21, 24)
        Me.chkClientName.Name = "chkClientName"
        Me.chkClientName.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkClientName.Properties.Appearance.Options.UseBackColor = True
        Me.chkClientName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClientName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkClientName.Properties.AutoHeight = False
        Me.chkClientName.Properties.Caption = "Show client name (association)"
        Me.chkClientName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientName.Size = New System.Drawing.Size(172, 19)
        Me.chkClientName.TabIndex = 119
        Me.chkClientName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientName.UseVisualStyleBackColor = False
        '
        'chkTitle
        '
        Me.chkTitle.AutoCheck = False
        Me.chkTitle.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTitle.EditValue = True
        Me.chkTitle.Location = New System.Drawing.Point(21, 49)
        Me.chkTitle.Name = "chkTitle"
        Me.chkTitle.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTitle.Properties.Appearance.Options.UseBackColor = True
        Me.chkTitle.Properties.Appearance.Options.UseTextOptions = True
        Me.chkTitle.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTitle.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkTitle.Properties.AutoHeight = False
        Me.chkTitle.Properties.Caption = "Show title/purpose of meeting:"
        Me.chkTitle.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTitle.Size = New System.Drawing.Size(170, 19)
        Me.chkTitle.TabIndex = 120
        Me.chkTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTitle.UseVisualStyleBackColor = False
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = False
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.AutoCompleteCustomSource = Nothing
        Me.txtTitle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTitle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtTitle.EditValue = "Annual Meeting"
        Me.txtTitle.Location = New System.Drawing.Point(189, 47)
        Me.txtTitle.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtTitle.ShortCutsEnabled = False
        Me.txtTitle.Size = New System.Drawing.Size(230, 20)
        Me.txtTitle.TabIndex = 121
        Me.txtTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'chkDate
        '
        Me.chkDate.AutoCheck = False
        Me.chkDate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDate.EditValue = True
        Me.chkDate.Location = New System.Drawing.Point(21, 74)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDate.Properties.Appearance.Options.UseBackColor = True
        Me.chkDate.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDate.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDate.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDate.Properties.AutoHeight = False
        Me.chkDate.Properties.Caption = "Show date of meeting"
        Me.chkDate.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDate.Size = New System.Drawing.Size(129, 19)
        Me.chkDate.TabIndex = 123
        Me.chkDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDate.UseVisualStyleBackColor = False
        '
        'rDateLong
        '
        Me.rDateLong.AutoSize = True
        Me.rDateLong.Checked = True
        Me.rDateLong.Location = New System.Drawing.Point(21, 30)
        Me.rDateLong.Name = "rDateLong"
        Me.rDateLong.Size = New System.Drawing.Size(231, 17)
        Me.rDateLong.TabIndex = 124
        Me.rDateLong.TabStop = True
        Me.rDateLong.Text = "Long (e.g. Wednesday, October 27, 2010)"
        Me.rDateLong.UseVisualStyleBackColor = False
        '
        'rDateShort
        '
        Me.rDateShort.AutoSize = True
        Me.rDateShort.Location = New System.Drawing.Point(21, 49)
        Me.rDateShort.Name = "rDateShort"
        Me.rDateShort.Size = New System.Drawing.Size(141, 17)
        Me.rDateShort.TabIndex = 125
        Me.rDateShort.Text = "Short (e.g. 10/27/2010)"
        Me.rDateShort.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 126
        Me.Label2.Text = "Column Options:"
        '
        'clstColumns
        '
        Me.clstColumns.FormattingEnabled = False
        Me.clstColumns.IntegralHeight = False
        Me.clstColumns.Items.Add("Line Numbers")
        Me.clstColumns.Items.Add("Owner Name")
        Me.clstColumns.Items.Add("Unit Address")
        Me.clstColumns.Items.Add("Lot Number")
        Me.clstColumns.Items.Add("Signature Line")
        Me.clstColumns.Items.Add("Proxy Votes Box")
        Me.clstColumns.Items.Add("Percent Ownership")
        Me.clstColumns.Items.Add("Mailing Address")
        Me.clstColumns.Location = New System.Drawing.Point(21, 148)
        Me.clstColumns.Name = "clstColumns"
        Me.clstColumns.Size = New System.Drawing.Size(120, 94)
        Me.clstColumns.Sorted = False
        Me.clstColumns.TabIndex = 127
        Me.clstColumns.ThreeDCheckBoxes = False
        '
        'btnDown
        '
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = False
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDown.ImageKey = ""
        Me.btnDown.ImageOptions.Image = CType(resources.GetObject("btnDown.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnDown.Location = New System.Drawing.Point(147, 177)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 129
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = False
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUp.ImageKey = ""
        Me.btnUp.ImageOptions.Image = CType(resources.GetObject("btnUp.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnUp.Location = New System.Drawing.Point(147, 148)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 128
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 268)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 130
        Me.Label3.Text = "Main Sort:"
        '
        'rSortAddress
        '
        Me.rSortAddress.AutoSize = True
        Me.rSortAddress.Checked = True
        Me.rSortAddress.Location = New System.Drawing.Point(12, 22)
        Me.rSortAddress.Name = "rSortAddress"
        Me.rSortAddress.Size = New System.Drawing.Size(86, 17)
        Me.rSortAddress.TabIndex = 131
        Me.rSortAddress.TabStop = True
        Me.rSortAddress.Text = "Unit Address"
        Me.rSortAddress.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(221, 161)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 13)
        Me.Label4.TabIndex = 133
        Me.Label4.Text = "Miscellaneous Options:"
        '
        'nudRowsPerPage
        '
        Me.nudRowsPerPage.DecimalPlaces = 0
        Me.nudRowsPerPage.EditValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudRowsPerPage.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRowsPerPage.Location = New System.Drawing.Point(321, 178)
        Me.nudRowsPerPage.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudRowsPerPage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRowsPerPage.Name = "nudRowsPerPage"
        Me.nudRowsPerPage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudRowsPerPage.Properties.DisplayFormat.FormatString = "N0"
        Me.nudRowsPerPage.Properties.EditFormat.FormatString = "N0"
        Me.nudRowsPerPage.Properties.IsFloatValue = False
        Me.nudRowsPerPage.Properties.Mask.EditMask = "N0"
        Me.nudRowsPerPage.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudRowsPerPage.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRowsPerPage.Size = New System.Drawing.Size(41, 20)
        Me.nudRowsPerPage.TabIndex = 137
        Me.nudRowsPerPage.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudRowsPerPage.ThousandsSeparator = ","
        '
        'pnlDate
        '
        Me.pnlDate.BackColor = System.Drawing.Color.Transparent
        Me.pnlDate.Controls.Add(Me.dpDate)
        Me.pnlDate.Controls.Add(Me.rDateShort)
        Me.pnlDate.Controls.Add(Me.rDateLong)
        Me.pnlDate.Location = New System.Drawing.Point(161, 67)
        Me.pnlDate.Name = "pnlDate"
        Me.pnlDate.Size = New System.Drawing.Size(258, 75)
        Me.pnlDate.TabIndex = 139
        '
        'dpDate
        '
        Me.dpDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpDate.Checked = False
        Me.dpDate.CustomFormat = "d"
        Me.dpDate.DisplayWhenDisabled = False
        Me.dpDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpDate.Format = Nothing
        Me.dpDate.Location = New System.Drawing.Point(4, 6)
        Me.dpDate.Name = "dpDate"
        Me.dpDate.OverrideParentEnabledCheck = False
        Me.dpDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDate.Properties.NullText = " "
        Me.dpDate.ShowCheckBox = False
        Me.dpDate.Size = New System.Drawing.Size(197, 20)
        Me.dpDate.TabIndex = 126
        Me.dpDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.rSortMailingAddress)
        Me.Panel2.Controls.Add(Me.rSortStartDate)
        Me.Panel2.Controls.Add(Me.rSortNone)
        Me.Panel2.Controls.Add(Me.rSortLotNumber)
        Me.Panel2.Controls.Add(Me.rSortAddress)
        Me.Panel2.Location = New System.Drawing.Point(9, 284)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(202, 83)
        Me.Panel2.TabIndex = 140
        '
        'rSortMailingAddress
        '
        Me.rSortMailingAddress.AutoSize = True
        Me.rSortMailingAddress.Location = New System.Drawing.Point(100, 3)
        Me.rSortMailingAddress.Name = "rSortMailingAddress"
        Me.rSortMailingAddress.Size = New System.Drawing.Size(99, 17)
        Me.rSortMailingAddress.TabIndex = 156
        Me.rSortMailingAddress.Text = "Mailing Address"
        Me.rSortMailingAddress.UseVisualStyleBackColor = False
        '
        'rSortStartDate
        '
        Me.rSortStartDate.AutoSize = True
        Me.rSortStartDate.Location = New System.Drawing.Point(12, 58)
        Me.rSortStartDate.Name = "rSortStartDate"
        Me.rSortStartDate.Size = New System.Drawing.Size(75, 17)
        Me.rSortStartDate.TabIndex = 155
        Me.rSortStartDate.Text = "Start Date"
        Me.rSortStartDate.UseVisualStyleBackColor = False
        '
        'rSortNone
        '
        Me.rSortNone.AutoSize = True
        Me.rSortNone.Location = New System.Drawing.Point(12, 3)
        Me.rSortNone.Name = "rSortNone"
        Me.rSortNone.Size = New System.Drawing.Size(50, 17)
        Me.rSortNone.TabIndex = 154
        Me.rSortNone.TabStop = True
        Me.rSortNone.Text = "None"
        Me.rSortNone.UseVisualStyleBackColor = False
        '
        'rSortLotNumber
        '
        Me.rSortLotNumber.AutoSize = True
        Me.rSortLotNumber.Location = New System.Drawing.Point(12, 40)
        Me.rSortLotNumber.Name = "rSortLotNumber"
        Me.rSortLotNumber.Size = New System.Drawing.Size(80, 17)
        Me.rSortLotNumber.TabIndex = 135
        Me.rSortLotNumber.Text = "Lot Number"
        Me.rSortLotNumber.UseVisualStyleBackColor = False
        '
        'chkSortName
        '
        Me.chkSortName.AutoCheck = False
        Me.chkSortName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSortName.Location = New System.Drawing.Point(12, 3)
        Me.chkSortName.Name = "chkSortName"
        Me.chkSortName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSortName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSortName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSortName.Properties.AutoHeight = False
        Me.chkSortName.Properties.Caption = "Sort by Name"
        Me.chkSortName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSortName.Size = New System.Drawing.Size(90, 19)
        Me.chkSortName.TabIndex = 153
        Me.chkSortName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSortName.UseVisualStyleBackColor = False
        '
        'chkLastNameFirst
        '
        Me.chkLastNameFirst.AutoCheck = False
        Me.chkLastNameFirst.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastNameFirst.Enabled = False
        Me.chkLastNameFirst.Location = New System.Drawing.Point(35, 45)
        Me.chkLastNameFirst.Name = "chkLastNameFirst"
        Me.chkLastNameFirst.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLastNameFirst.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLastNameFirst.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLastNameFirst.Properties.AutoHeight = False
        Me.chkLastNameFirst.Properties.Caption = "Show Last Name, First"
        Me.chkLastNameFirst.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLastNameFirst.Size = New System.Drawing.Size(132, 19)
        Me.chkLastNameFirst.TabIndex = 134
        Me.chkLastNameFirst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastNameFirst.UseVisualStyleBackColor = False
        '
        'chkGroupNames
        '
        Me.chkGroupNames.AutoCheck = False
        Me.chkGroupNames.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupNames.Enabled = False
        Me.chkGroupNames.Location = New System.Drawing.Point(35, 23)
        Me.chkGroupNames.Name = "chkGroupNames"
        Me.chkGroupNames.Properties.Appearance.Options.UseTextOptions = True
        Me.chkGroupNames.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkGroupNames.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkGroupNames.Properties.AutoHeight = False
        Me.chkGroupNames.Properties.Caption = "Group names into one line"
        Me.chkGroupNames.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkGroupNames.Size = New System.Drawing.Size(149, 19)
        Me.chkGroupNames.TabIndex = 133
        Me.chkGroupNames.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupNames.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(232, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Rows per page:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(186, 203)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 13)
        Me.Label6.TabIndex = 143
        Me.Label6.Text = "Row height for signature:"
        '
        'nudSigLineGap
        '
        Me.nudSigLineGap.DecimalPlaces = 0
        Me.nudSigLineGap.EditValue = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudSigLineGap.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSigLineGap.Location = New System.Drawing.Point(322, 201)
        Me.nudSigLineGap.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudSigLineGap.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSigLineGap.Name = "nudSigLineGap"
        Me.nudSigLineGap.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudSigLineGap.Properties.DisplayFormat.FormatString = "N0"
        Me.nudSigLineGap.Properties.EditFormat.FormatString = "N0"
        Me.nudSigLineGap.Properties.IsFloatValue = False
        Me.nudSigLineGap.Properties.Mask.EditMask = "N0"
        Me.nudSigLineGap.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudSigLineGap.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSigLineGap.Size = New System.Drawing.Size(41, 20)
        Me.nudSigLineGap.TabIndex = 142
        Me.nudSigLineGap.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudSigLineGap.ThousandsSeparator = ","
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(365, 203)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 13)
        Me.Label7.TabIndex = 144
        Me.Label7.Text = "lines"
        '
        'chkFlagDelinquent
        '
        Me.chkFlagDelinquent.AutoCheck = False
        Me.chkFlagDelinquent.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFlagDelinquent.Location = New System.Drawing.Point(231, 250)
        Me.chkFlagDelinquent.Name = "chkFlagDelinquent"
        Me.chkFlagDelinquent.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkFlagDelinquent.Properties.Appearance.Options.UseBackColor = True
        Me.chkFlagDelinquent.Properties.Appearance.Options.UseTextOptions = True
        Me.chkFlagDelinquent.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkFlagDelinquent.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkFlagDelinquent.Properties.AutoHeight = False
        Me.chkFlagDelinquent.Properties.Caption = "* prefix for non-compliant accounts"
        Me.chkFlagDelinquent.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkFlagDelinquent.Size = New System.Drawing.Size(172, 31)
        Me.chkFlagDelinquent.TabIndex = 145
        Me.chkFlagDelinquent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFlagDelinquent.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(364, 226)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 13)
        Me.Label8.TabIndex = 148
        Me.Label8.Text = "pt"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(261, 226)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 13)
        Me.Label9.TabIndex = 147
        Me.Label9.Text = "Font size:"
        '
        'nudFontSize
        '
        Me.nudFontSize.DecimalPlaces = 0
        Me.nudFontSize.EditValue = New Decimal(New Integer() {9, 0, 0, 0})
        Me.nudFontSize.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFontSize.Location = New System.Drawing.Point(321, 224)
        Me.nudFontSize.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFontSize.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudFontSize.Name = "nudFontSize"
        Me.nudFontSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudFontSize.Properties.DisplayFormat.FormatString = "N0"
        Me.nudFontSize.Properties.EditFormat.FormatString = "N0"
        Me.nudFontSize.Properties.IsFloatValue = False
        Me.nudFontSize.Properties.Mask.EditMask = "N0"
        Me.nudFontSize.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFontSize.Properties.MinValue = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudFontSize.Size = New System.Drawing.Size(41, 20)
        Me.nudFontSize.TabIndex = 146
        Me.nudFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudFontSize.ThousandsSeparator = ","
        '
        'chkSplitByGroups
        '
        Me.chkSplitByGroups.AutoCheck = False
        Me.chkSplitByGroups.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSplitByGroups.EditValue = True
        Me.chkSplitByGroups.Location = New System.Drawing.Point(21, 248)
        Me.chkSplitByGroups.Name = "chkSplitByGroups"
        Me.chkSplitByGroups.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSplitByGroups.Properties.Appearance.Options.UseBackColor = True
        Me.chkSplitByGroups.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSplitByGroups.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSplitByGroups.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSplitByGroups.Properties.AutoHeight = False
        Me.chkSplitByGroups.Properties.Caption = "Separate by Groups"
        Me.chkSplitByGroups.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSplitByGroups.Size = New System.Drawing.Size(120, 19)
        Me.chkSplitByGroups.TabIndex = 149
        Me.chkSplitByGroups.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSplitByGroups.UseVisualStyleBackColor = False
        '
        'gDistrictNumber
        '
        Me.gDistrictNumber.BackColor = System.Drawing.Color.Transparent
        Me.gDistrictNumber.Controls.Add(Me.cboDistrictNumbers)
        Me.gDistrictNumber.Location = New System.Drawing.Point(219, 319)
        Me.gDistrictNumber.Name = "gDistrictNumber"
        Me.gDistrictNumber.Size = New System.Drawing.Size(118, 48)
        Me.gDistrictNumber.TabIndex = 150
        Me.gDistrictNumber.TabStop = False
        Me.gDistrictNumber.Text = "District Number"
        '
        'cboDistrictNumbers
        '
        Me.cboDistrictNumbers.AutoCompleteCustomSource = resources.GetObject("cboDistrictNumbers.AutoCompleteCustomSource")
        Me.cboDistrictNumbers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDistrictNumbers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboDistrictNumbers.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboDistrictNumbers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDistrictNumbers.DropDownWidth = 0
        Me.cboDistrictNumbers.DroppedDown = False
        Me.cboDistrictNumbers.FormattingEnabled = False
        Me.cboDistrictNumbers.Location = New System.Drawing.Point(11, 19)
        Me.cboDistrictNumbers.MaxDropDownItems = 7
        Me.cboDistrictNumbers.Name = "cboDistrictNumbers"
        Me.cboDistrictNumbers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDistrictNumbers.Size = New System.Drawing.Size(97, 20)
        Me.cboDistrictNumbers.Sorted = False
        Me.cboDistrictNumbers.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 370)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 13)
        Me.Label10.TabIndex = 151
        Me.Label10.Text = "Secondary Sort:"
        '
        'pnlOptionalSort
        '
        Me.pnlOptionalSort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlOptionalSort.BackColor = System.Drawing.Color.Transparent
        Me.pnlOptionalSort.Controls.Add(Me.chkPageBreakLastName)
        Me.pnlOptionalSort.Controls.Add(Me.chkSortName)
        Me.pnlOptionalSort.Controls.Add(Me.chkGroupNames)
        Me.pnlOptionalSort.Controls.Add(Me.chkLastNameFirst)
        Me.pnlOptionalSort.Location = New System.Drawing.Point(9, 386)
        Me.pnlOptionalSort.Name = "pnlOptionalSort"
        Me.pnlOptionalSort.Size = New System.Drawing.Size(202, 98)
        Me.pnlOptionalSort.TabIndex = 152
        '
        'chkPageBreakLastName
        '
        Me.chkPageBreakLastName.AutoCheck = False
        Me.chkPageBreakLastName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreakLastName.Location = New System.Drawing.Point(35, 67)
        Me.chkPageBreakLastName.Name = "chkPageBreakLastName"
        Me.chkPageBreakLastName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPageBreakLastName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPageBreakLastName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPageBreakLastName.Properties.AutoHeight = False
        Me.chkPageBreakLastName.Properties.Caption = "Page Break by Alphabet"
        Me.chkPageBreakLastName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPageBreakLastName.Size = New System.Drawing.Size(141, 19)
        Me.chkPageBreakLastName.TabIndex = 1
        Me.chkPageBreakLastName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreakLastName.UseVisualStyleBackColor = False
        '
        'chkHideCredits
        '
        Me.chkHideCredits.AutoCheck = False
        Me.chkHideCredits.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHideCredits.Location = New System.Drawing.Point(12, 3)
        Me.chkHideCredits.Name = "chkHideCredits"
        Me.chkHideCredits.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHideCredits.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHideCredits.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHideCredits.Properties.AutoHeight = False
        Me.chkHideCredits.Properties.Caption = "Hide Credit Balances"
        Me.chkHideCredits.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHideCredits.Size = New System.Drawing.Size(125, 19)
        Me.chkHideCredits.TabIndex = 0
        Me.chkHideCredits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHideCredits.UseVisualStyleBackColor = False
        '
        'bwRun
        '
        Me.bwRun.WorkerReportsProgress = True
        Me.bwRun.WorkerSupportsCancellation = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(216, 370)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 13)
        Me.Label11.TabIndex = 153
        Me.Label11.Text = "Additional Options:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.chkHideCredits)
        Me.Panel1.Location = New System.Drawing.Point(219, 386)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(188, 98)
        Me.Panel1.TabIndex = 154
        '
        'pbHelp
        '
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(400, 249)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.TabIndex = 155
        Me.pbHelp.TabStop = False
        '
        'cbActualDelinqFlag
        '
        Me.cbActualDelinqFlag.AutoCheck = False
        Me.cbActualDelinqFlag.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbActualDelinqFlag.Location = New System.Drawing.Point(231, 282)
        Me.cbActualDelinqFlag.Name = "cbActualDelinqFlag"
        Me.cbActualDelinqFlag.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cbActualDelinqFlag.Properties.Appearance.Options.UseBackColor = True
        Me.cbActualDelinqFlag.Properties.Appearance.Options.UseTextOptions = True
        Me.cbActualDelinqFlag.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cbActualDelinqFlag.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cbActualDelinqFlag.Properties.AutoHeight = False
        Me.cbActualDelinqFlag.Properties.Caption = "* prefix for delinquent accounts"
        Me.cbActualDelinqFlag.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cbActualDelinqFlag.Size = New System.Drawing.Size(172, 31)
        Me.cbActualDelinqFlag.TabIndex = 156
        Me.cbActualDelinqFlag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbActualDelinqFlag.UseVisualStyleBackColor = False
        '
        'frmSignInSheetOptions
        '
        Me.AcceptButton = Me.btnNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(426, 519)
        Me.Controls.Add(Me.cbActualDelinqFlag)
        Me.Controls.Add(Me.pbHelp)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.pnlOptionalSort)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.gDistrictNumber)
        Me.Controls.Add(Me.chkSplitByGroups)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.nudFontSize)
        Me.Controls.Add(Me.chkFlagDelinquent)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.nudSigLineGap)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlDate)
        Me.Controls.Add(Me.nudRowsPerPage)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.clstColumns)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkDate)
        Me.Controls.Add(Me.chkTitle)
        Me.Controls.Add(Me.chkClientName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(436, 526)
        Me.Name = "frmSignInSheetOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sign In Sheet Options"
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRowsPerPage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRowsPerPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDate.ResumeLayout(False)
        Me.pnlDate.PerformLayout()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.chkSortName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSortName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLastNameFirst.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLastNameFirst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupNames.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSigLineGap.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSigLineGap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFlagDelinquent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFlagDelinquent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFontSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSplitByGroups.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSplitByGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gDistrictNumber.ResumeLayout(False)
        CType(Me.cboDistrictNumbers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDistrictNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptionalSort.ResumeLayout(False)
        CType(Me.chkPageBreakLastName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPageBreakLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideCredits.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideCredits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbActualDelinqFlag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbActualDelinqFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkClientName As ControlsLib.TGCheckBox
    Friend WithEvents chkTitle As ControlsLib.TGCheckBox
    Friend WithEvents txtTitle As ControlsLib.DJTextBox
    Friend WithEvents chkDate As ControlsLib.TGCheckBox
    Friend WithEvents rDateLong As ControlsLib.BMRadioButton
    Friend WithEvents rDateShort As ControlsLib.BMRadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents clstColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rSortAddress As ControlsLib.BMRadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudRowsPerPage As ControlsLib.DJNumericUpDown
    Friend WithEvents pnlDate As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dpDate As ControlsLib.BMDatePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nudSigLineGap As ControlsLib.DJNumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkGroupNames As ControlsLib.TGCheckBox
    Friend WithEvents chkFlagDelinquent As ControlsLib.TGCheckBox
    Friend WithEvents chkLastNameFirst As ControlsLib.TGCheckBox
    Friend WithEvents rSortLotNumber As ControlsLib.BMRadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents nudFontSize As ControlsLib.DJNumericUpDown
    Friend WithEvents chkSplitByGroups As ControlsLib.TGCheckBox
    Friend WithEvents gDistrictNumber As System.Windows.Forms.GroupBox
    Friend WithEvents cboDistrictNumbers As ControlsLib.BMComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnlOptionalSort As System.Windows.Forms.Panel
    Friend WithEvents chkSortName As ControlsLib.TGCheckBox
    Friend WithEvents rSortNone As ControlsLib.BMRadioButton
    Friend WithEvents bwRun As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkPageBreakLastName As ControlsLib.TGCheckBox
    Friend WithEvents chkHideCredits As ControlsLib.TGCheckBox
    Friend WithEvents pbHelp As PictureBox
    Friend WithEvents rSortStartDate As ControlsLib.BMRadioButton
    Friend WithEvents cbActualDelinqFlag As ControlsLib.TGCheckBox
    Friend WithEvents rSortMailingAddress As ControlsLib.BMRadioButton
End Class
