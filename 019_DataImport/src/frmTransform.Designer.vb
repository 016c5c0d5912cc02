<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransform))
        Me.rdoComplete = New System.Windows.Forms.RadioButton()
        Me.rdoSplitAsRegex = New System.Windows.Forms.RadioButton()
        Me.rdoSplitDataByPosition = New System.Windows.Forms.RadioButton()
        Me.rdoPartialByDelimiter = New System.Windows.Forms.RadioButton()
        Me.ndSectionCount = New ControlsLib.DJNumericUpDown()
        Me.txtDelimiter = New ControlsLib.DJTextBox()
        Me.lblDelimiter = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ndSelectionNumber = New ControlsLib.DJNumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ndCharacterCount = New ControlsLib.DJNumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ndStartIndex = New ControlsLib.DJNumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtRegEx = New ControlsLib.DJTextBox()
        Me.btnHelp = New ControlsLib.DJButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtOutput = New ControlsLib.DJTextBox()
        Me.Button1 = New ControlsLib.DJButton()
        Me.lstInputColumns = New ControlsLib.TGListBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCompletedOutput = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnTestTransform = New ControlsLib.DJButton()
        Me.btnTestComplete = New ControlsLib.DJButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ndMonthIndex = New ControlsLib.DJNumericUpDown()
        Me.rdoDate = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ndDayIndex = New ControlsLib.DJNumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ndYearIndex = New ControlsLib.DJNumericUpDown()
        Me.chkFourDigitYear = New ControlsLib.TGCheckBox()
        Me.chkAddDecimals = New ControlsLib.TGCheckBox()
        Me.ndDecimalPlaces = New ControlsLib.DJNumericUpDown()
        CType(Me.ndSectionCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndSectionCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDelimiter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndSelectionNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndSelectionNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndCharacterCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndCharacterCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndStartIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndStartIndex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegEx.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOutput.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstInputColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCompletedOutput.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTestTransform, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTestComplete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndMonthIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndMonthIndex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndDayIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndDayIndex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndYearIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndYearIndex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFourDigitYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFourDigitYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddDecimals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddDecimals.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndDecimalPlaces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndDecimalPlaces.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rdoComplete
        '
        Me.rdoComplete.AutoSize = True
        Me.rdoComplete.BackColor = System.Drawing.Color.Transparent
        Me.rdoComplete.Checked = True
        Me.rdoComplete.Location = New System.Drawing.Point(34, 68)
        Me.rdoComplete.Name = "rdoComplete"
        Me.rdoComplete.Size = New System.Drawing.Size(135, 17)
        Me.rdoComplete.TabIndex = 0
        Me.rdoComplete.TabStop = True
        Me.rdoComplete.Text = "Do not Transform Data"
        Me.rdoComplete.UseVisualStyleBackColor = False
        '
        'rdoSplitAsRegex
        '
        Me.rdoSplitAsRegex.AutoSize = True
        Me.rdoSplitAsRegex.BackColor = System.Drawing.Color.Transparent
        Me.rdoSplitAsRegex.Location = New System.Drawing.Point(34, 248)
        Me.rdoSplitAsRegex.Name = "rdoSplitAsRegex"
        Me.rdoSplitAsRegex.Size = New System.Drawing.Size(164, 17)
        Me.rdoSplitAsRegex.TabIndex = 8
        Me.rdoSplitAsRegex.Text = "Split Data by Character Type"
        Me.rdoSplitAsRegex.UseVisualStyleBackColor = False
        '
        'rdoSplitDataByPosition
        '
        Me.rdoSplitDataByPosition.AutoSize = True
        Me.rdoSplitDataByPosition.BackColor = System.Drawing.Color.Transparent
        Me.rdoSplitDataByPosition.Location = New System.Drawing.Point(34, 183)
        Me.rdoSplitDataByPosition.Name = "rdoSplitDataByPosition"
        Me.rdoSplitDataByPosition.Size = New System.Drawing.Size(126, 17)
        Me.rdoSplitDataByPosition.TabIndex = 5
        Me.rdoSplitDataByPosition.Text = "Split Data by Position"
        Me.rdoSplitDataByPosition.UseVisualStyleBackColor = False
        '
        'rdoPartialByDelimiter
        '
        Me.rdoPartialByDelimiter.AutoSize = True
        Me.rdoPartialByDelimiter.BackColor = System.Drawing.Color.Transparent
        Me.rdoPartialByDelimiter.Location = New System.Drawing.Point(34, 91)
        Me.rdoPartialByDelimiter.Name = "rdoPartialByDelimiter"
        Me.rdoPartialByDelimiter.Size = New System.Drawing.Size(130, 17)
        Me.rdoPartialByDelimiter.TabIndex = 1
        Me.rdoPartialByDelimiter.Text = "Split Data by Delimiter"
        Me.rdoPartialByDelimiter.UseVisualStyleBackColor = False
        '
        'ndSectionCount
        '
        Me.ndSectionCount.DecimalPlaces = 0
        Me.ndSectionCount.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndSectionCount.Enabled = False
        Me.ndSectionCount.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndSectionCount.Location = New System.Drawing.Point(167, 133)
        Me.ndSectionCount.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndSectionCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndSectionCount.Name = "ndSectionCount"
        Me.ndSectionCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ndSectionCount.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndSectionCount.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndSectionCount.Size = New System.Drawing.Size(54, 20)
        Me.ndSectionCount.TabIndex = 3
        Me.ndSectionCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndSectionCount.ThousandsSeparator = ","
        '
        'txtDelimiter
        '
        Me.txtDelimiter.AcceptsReturn = False
        Me.txtDelimiter.AutoCompleteCustomSource = Nothing
        Me.txtDelimiter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDelimiter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDelimiter.Enabled = False
        Me.txtDelimiter.Location = New System.Drawing.Point(167, 110)
        Me.txtDelimiter.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDelimiter.Name = "txtDelimiter"
        Me.txtDelimiter.PasswordChar = ""
        Me.txtDelimiter.ShortCutsEnabled = False
        Me.txtDelimiter.Size = New System.Drawing.Size(54, 20)
        Me.txtDelimiter.TabIndex = 2
        Me.txtDelimiter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblDelimiter
        '
        Me.lblDelimiter.AutoSize = True
        Me.lblDelimiter.BackColor = System.Drawing.Color.Transparent
        Me.lblDelimiter.Location = New System.Drawing.Point(103, 113)
        Me.lblDelimiter.Name = "lblDelimiter"
        Me.lblDelimiter.Size = New System.Drawing.Size(55, 13)
        Me.lblDelimiter.TabIndex = 8
        Me.lblDelimiter.Text = "Delimiter: "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(53, 135)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Number of Sections:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(76, 159)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Section to Use:"
        '
        'ndSelectionNumber
        '
        Me.ndSelectionNumber.DecimalPlaces = 0
        Me.ndSelectionNumber.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndSelectionNumber.Enabled = False
        Me.ndSelectionNumber.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndSelectionNumber.Location = New System.Drawing.Point(167, 157)
        Me.ndSelectionNumber.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndSelectionNumber.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndSelectionNumber.Name = "ndSelectionNumber"
        Me.ndSelectionNumber.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ndSelectionNumber.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndSelectionNumber.Size = New System.Drawing.Size(54, 20)
        Me.ndSelectionNumber.TabIndex = 4
        Me.ndSelectionNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndSelectionNumber.ThousandsSeparator = ","
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(64, 226)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Selection Character Count:"
        '
        'ndCharacterCount
        '
        Me.ndCharacterCount.DecimalPlaces = 0
        Me.ndCharacterCount.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndCharacterCount.Enabled = False
        Me.ndCharacterCount.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndCharacterCount.Location = New System.Drawing.Point(211, 224)
        Me.ndCharacterCount.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndCharacterCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndCharacterCount.Name = "ndCharacterCount"
        Me.ndCharacterCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ndCharacterCount.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndCharacterCount.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndCharacterCount.Size = New System.Drawing.Size(54, 20)
        Me.ndCharacterCount.TabIndex = 7
        Me.ndCharacterCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndCharacterCount.ThousandsSeparator = ","
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(64, 204)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Start Index of Selection:"
        '
        'ndStartIndex
        '
        Me.ndStartIndex.DecimalPlaces = 0
        Me.ndStartIndex.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndStartIndex.Enabled = False
        Me.ndStartIndex.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndStartIndex.Location = New System.Drawing.Point(211, 202)
        Me.ndStartIndex.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndStartIndex.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndStartIndex.Name = "ndStartIndex"
        Me.ndStartIndex.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ndStartIndex.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndStartIndex.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndStartIndex.Size = New System.Drawing.Size(54, 20)
        Me.ndStartIndex.TabIndex = 6
        Me.ndStartIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndStartIndex.ThousandsSeparator = ","
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(57, 274)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Parsing Expression:"
        '
        'txtRegEx
        '
        Me.txtRegEx.AcceptsReturn = False
        Me.txtRegEx.AutoCompleteCustomSource = Nothing
        Me.txtRegEx.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRegEx.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRegEx.Enabled = False
        Me.txtRegEx.Location = New System.Drawing.Point(167, 271)
        Me.txtRegEx.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRegEx.Name = "txtRegEx"
        Me.txtRegEx.PasswordChar = ""
        Me.txtRegEx.ShortCutsEnabled = False
        Me.txtRegEx.Size = New System.Drawing.Size(276, 20)
        Me.txtRegEx.TabIndex = 9
        Me.txtRegEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnHelp
        '
        Me.btnHelp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.ImageKey = ""
        Me.btnHelp.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnHelp.Location = New System.Drawing.Point(449, 273)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(20, 20)
        Me.btnHelp.TabIndex = 10
        Me.btnHelp.Text = "?"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(57, 300)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Format of Output:"
        '
        'txtOutput
        '
        Me.txtOutput.AcceptsReturn = False
        Me.txtOutput.AutoCompleteCustomSource = Nothing
        Me.txtOutput.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOutput.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOutput.Enabled = False
        Me.txtOutput.Location = New System.Drawing.Point(167, 297)
        Me.txtOutput.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.PasswordChar = ""
        Me.txtOutput.ShortCutsEnabled = False
        Me.txtOutput.Size = New System.Drawing.Size(276, 20)
        Me.txtOutput.TabIndex = 11
        Me.txtOutput.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Button1
        '
        Me.Button1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageKey = ""
        Me.Button1.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(449, 299)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(20, 20)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "?"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.Button1.UseVisualStyleBackColor = False
        '
        'lstInputColumns
        '
        Me.lstInputColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstInputColumns.FormattingEnabled = False
        Me.lstInputColumns.Location = New System.Drawing.Point(21, 18)
        Me.lstInputColumns.Name = "lstInputColumns"
        Me.lstInputColumns.Size = New System.Drawing.Size(439, 43)
        Me.lstInputColumns.Sorted = False
        Me.lstInputColumns.TabIndex = 23
        Me.lstInputColumns.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(18, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Input Columns"
        '
        'txtCompletedOutput
        '
        Me.txtCompletedOutput.AcceptsReturn = False
        Me.txtCompletedOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCompletedOutput.AutoCompleteCustomSource = Nothing
        Me.txtCompletedOutput.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCompletedOutput.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCompletedOutput.Location = New System.Drawing.Point(21, 492)
        Me.txtCompletedOutput.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCompletedOutput.Name = "txtCompletedOutput"
        Me.txtCompletedOutput.PasswordChar = ""
        Me.txtCompletedOutput.ShortCutsEnabled = False
        Me.txtCompletedOutput.Size = New System.Drawing.Size(439, 20)
        Me.txtCompletedOutput.TabIndex = 25
        Me.txtCompletedOutput.TabStop = False
        Me.txtCompletedOutput.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(18, 476)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(141, 13)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "Complete Transform Output"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(406, 539)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 23)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(338, 539)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 23)
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnTestTransform
        '
        Me.btnTestTransform.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTestTransform.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTestTransform.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTestTransform.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTestTransform.ImageKey = ""
        Me.btnTestTransform.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTestTransform.Location = New System.Drawing.Point(21, 450)
        Me.btnTestTransform.Name = "btnTestTransform"
        Me.btnTestTransform.Size = New System.Drawing.Size(100, 23)
        Me.btnTestTransform.TabIndex = 13
        Me.btnTestTransform.Text = "Test Transform"
        Me.btnTestTransform.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTestTransform.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTestTransform.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnTestTransform.UseVisualStyleBackColor = False
        '
        'btnTestComplete
        '
        Me.btnTestComplete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTestComplete.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTestComplete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTestComplete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTestComplete.ImageKey = ""
        Me.btnTestComplete.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTestComplete.Location = New System.Drawing.Point(21, 518)
        Me.btnTestComplete.Name = "btnTestComplete"
        Me.btnTestComplete.Size = New System.Drawing.Size(146, 23)
        Me.btnTestComplete.TabIndex = 27
        Me.btnTestComplete.Text = "Test Complete Transform"
        Me.btnTestComplete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTestComplete.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTestComplete.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnTestComplete.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(64, 341)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 13)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Start Index of Month:"
        '
        'ndMonthIndex
        '
        Me.ndMonthIndex.DecimalPlaces = 0
        Me.ndMonthIndex.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndMonthIndex.Enabled = False
        Me.ndMonthIndex.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndMonthIndex.Location = New System.Drawing.Point(185, 337)
        Me.ndMonthIndex.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndMonthIndex.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndMonthIndex.Name = "ndMonthIndex"
        Me.ndMonthIndex.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ndMonthIndex.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndMonthIndex.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndMonthIndex.Size = New System.Drawing.Size(54, 20)
        Me.ndMonthIndex.TabIndex = 29
        Me.ndMonthIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndMonthIndex.ThousandsSeparator = ","
        '
        'rdoDate
        '
        Me.rdoDate.AutoSize = True
        Me.rdoDate.BackColor = System.Drawing.Color.Transparent
        Me.rdoDate.Location = New System.Drawing.Point(34, 320)
        Me.rdoDate.Name = "rdoDate"
        Me.rdoDate.Size = New System.Drawing.Size(48, 17)
        Me.rdoDate.TabIndex = 28
        Me.rdoDate.Text = "Date"
        Me.rdoDate.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(64, 363)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Start Index of Day:"
        '
        'ndDayIndex
        '
        Me.ndDayIndex.DecimalPlaces = 0
        Me.ndDayIndex.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayIndex.Enabled = False
        Me.ndDayIndex.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayIndex.Location = New System.Drawing.Point(185, 359)
        Me.ndDayIndex.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndDayIndex.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayIndex.Name = "ndDayIndex"
        Me.ndDayIndex.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ndDayIndex.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndDayIndex.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayIndex.Size = New System.Drawing.Size(54, 20)
        Me.ndDayIndex.TabIndex = 32
        Me.ndDayIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndDayIndex.ThousandsSeparator = ","
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(64, 385)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 13)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "Start Index of Year:"
        '
        'ndYearIndex
        '
        Me.ndYearIndex.DecimalPlaces = 0
        Me.ndYearIndex.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndYearIndex.Enabled = False
        Me.ndYearIndex.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndYearIndex.Location = New System.Drawing.Point(185, 381)
        Me.ndYearIndex.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndYearIndex.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndYearIndex.Name = "ndYearIndex"
        Me.ndYearIndex.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ndYearIndex.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndYearIndex.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndYearIndex.Size = New System.Drawing.Size(54, 20)
        Me.ndYearIndex.TabIndex = 34
        Me.ndYearIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndYearIndex.ThousandsSeparator = ","
        '
        'chkFourDigitYear
        '
        Me.chkFourDigitYear.AutoCheck = False
        Me.chkFourDigitYear.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFourDigitYear.Location = New System.Drawing.Point(245, 385)
        Me.chkFourDigitYear.Name = "chkFourDigitYear"
        Me.chkFourDigitYear.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkFourDigitYear.Properties.Appearance.Options.UseBackColor = True
        Me.chkFourDigitYear.Properties.Appearance.Options.UseTextOptions = True
        Me.chkFourDigitYear.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkFourDigitYear.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkFourDigitYear.Properties.AutoHeight = False
        Me.chkFourDigitYear.Properties.Caption = "Four Digit Year"
        Me.chkFourDigitYear.Size = New System.Drawing.Size(102, 17)
        Me.chkFourDigitYear.TabIndex = 36
        Me.chkFourDigitYear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFourDigitYear.UseVisualStyleBackColor = False
        '
        'chkAddDecimals
        '
        Me.chkAddDecimals.AutoCheck = False
        Me.chkAddDecimals.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAddDecimals.Location = New System.Drawing.Point(21, 427)
        Me.chkAddDecimals.Name = "chkAddDecimals"
        Me.chkAddDecimals.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAddDecimals.Properties.Appearance.Options.UseBackColor = True
        Me.chkAddDecimals.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAddDecimals.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkAddDecimals.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAddDecimals.Properties.AutoHeight = False
        Me.chkAddDecimals.Properties.Caption = "Insert a decimal into result"
        Me.chkAddDecimals.Size = New System.Drawing.Size(162, 17)
        Me.chkAddDecimals.TabIndex = 37
        Me.chkAddDecimals.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAddDecimals.UseVisualStyleBackColor = False
        '
        'ndDecimalPlaces
        '
        Me.ndDecimalPlaces.DecimalPlaces = 0
        Me.ndDecimalPlaces.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDecimalPlaces.Enabled = False
        Me.ndDecimalPlaces.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDecimalPlaces.Location = New System.Drawing.Point(184, 424)
        Me.ndDecimalPlaces.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndDecimalPlaces.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndDecimalPlaces.Name = "ndDecimalPlaces"
        Me.ndDecimalPlaces.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ndDecimalPlaces.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndDecimalPlaces.Size = New System.Drawing.Size(54, 20)
        Me.ndDecimalPlaces.TabIndex = 38
        Me.ndDecimalPlaces.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndDecimalPlaces.ThousandsSeparator = ","
        '
        'frmTransform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(472, 565)
        Me.Controls.Add(Me.ndDecimalPlaces)
        Me.Controls.Add(Me.chkAddDecimals)
        Me.Controls.Add(Me.chkFourDigitYear)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ndYearIndex)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ndDayIndex)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ndMonthIndex)
        Me.Controls.Add(Me.rdoDate)
        Me.Controls.Add(Me.btnTestComplete)
        Me.Controls.Add(Me.btnTestTransform)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtCompletedOutput)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lstInputColumns)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtRegEx)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ndCharacterCount)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ndStartIndex)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ndSelectionNumber)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblDelimiter)
        Me.Controls.Add(Me.txtDelimiter)
        Me.Controls.Add(Me.ndSectionCount)
        Me.Controls.Add(Me.rdoPartialByDelimiter)
        Me.Controls.Add(Me.rdoSplitDataByPosition)
        Me.Controls.Add(Me.rdoSplitAsRegex)
        Me.Controls.Add(Me.rdoComplete)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTransform"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Data Transformation Setup"
        CType(Me.ndSectionCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndSectionCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDelimiter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndSelectionNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndSelectionNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndCharacterCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndCharacterCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndStartIndex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndStartIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegEx.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOutput.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstInputColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCompletedOutput.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTestTransform, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTestComplete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndMonthIndex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndMonthIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndDayIndex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndDayIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndYearIndex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndYearIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFourDigitYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFourDigitYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddDecimals.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddDecimals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndDecimalPlaces.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndDecimalPlaces, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdoComplete As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSplitAsRegex As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSplitDataByPosition As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPartialByDelimiter As System.Windows.Forms.RadioButton
    Friend WithEvents ndSectionCount As ControlsLib.DJNumericUpDown
    Friend WithEvents txtDelimiter As ControlsLib.DJTextBox
    Friend WithEvents lblDelimiter As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ndSelectionNumber As ControlsLib.DJNumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ndCharacterCount As ControlsLib.DJNumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ndStartIndex As ControlsLib.DJNumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRegEx As ControlsLib.DJTextBox
    Friend WithEvents btnHelp As ControlsLib.DJButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtOutput As ControlsLib.DJTextBox
    Friend WithEvents Button1 As ControlsLib.DJButton
    Friend WithEvents lstInputColumns As ControlsLib.TGListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCompletedOutput As ControlsLib.DJTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnTestTransform As ControlsLib.DJButton
    Friend WithEvents btnTestComplete As ControlsLib.DJButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ndMonthIndex As ControlsLib.DJNumericUpDown
    Friend WithEvents rdoDate As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ndDayIndex As ControlsLib.DJNumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ndYearIndex As ControlsLib.DJNumericUpDown
    Friend WithEvents chkFourDigitYear As ControlsLib.TGCheckBox
    Friend WithEvents chkAddDecimals As ControlsLib.TGCheckBox
    Friend WithEvents ndDecimalPlaces As ControlsLib.DJNumericUpDown
End Class
