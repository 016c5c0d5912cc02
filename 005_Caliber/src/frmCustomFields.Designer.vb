<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomFields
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomFields))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboDataTypes = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rUnlimited = New ControlsLib.BMRadioButton()
        Me.rLimited = New ControlsLib.BMRadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNumCharacters = New ControlsLib.DJTextBox()
        Me.pnlText = New System.Windows.Forms.Panel()
        Me.pnlNumeric = New System.Windows.Forms.Panel()
        Me.nudDecimalPlaces = New ControlsLib.DJNumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSystemName = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.cboUseFor = New ControlsLib.BMComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkDisplayOnPlat = New ControlsLib.TGCheckBox()
        Me.btnDisplayOptions = New ControlsLib.DJButton()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDataTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDataTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumCharacters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlText.SuspendLayout()
        Me.pnlNumeric.SuspendLayout()
        CType(Me.nudDecimalPlaces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDecimalPlaces.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUseFor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUseFor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayOnPlat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayOnPlat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDisplayOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name of Custom Field:"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(7, 20)
        Me.txtName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = ""
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(302, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Data Type:"
        '
        'cboDataTypes
        '
        Me.cboDataTypes.AutoCompleteCustomSource = resources.GetObject("cboDataTypes.AutoCompleteCustomSource")
        Me.cboDataTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDataTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboDataTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboDataTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDataTypes.DropDownWidth = 0
        Me.cboDataTypes.DroppedDown = False
        Me.cboDataTypes.FormattingEnabled = False
        Me.cboDataTypes.Items.Add("Text")
        Me.cboDataTypes.Items.Add("Numeric")
        Me.cboDataTypes.Items.Add("Date")
        Me.cboDataTypes.Items.Add("Boolean")
        Me.cboDataTypes.Location = New System.Drawing.Point(7, 119)
        Me.cboDataTypes.MaxDropDownItems = 7
        Me.cboDataTypes.Name = "cboDataTypes"
        Me.cboDataTypes.Size = New System.Drawing.Size(165, 20)
        Me.cboDataTypes.Sorted = False
        Me.cboDataTypes.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Length of Data:"
        '
        'rUnlimited
        '
        Me.rUnlimited.AutoSize = True
        Me.rUnlimited.BackColor = System.Drawing.Color.Transparent
        Me.rUnlimited.Location = New System.Drawing.Point(8, 40)
        Me.rUnlimited.Name = "rUnlimited"
        Me.rUnlimited.Size = New System.Drawing.Size(68, 17)
        Me.rUnlimited.TabIndex = 5
        Me.rUnlimited.Text = "Unlimited"
        Me.rUnlimited.UseVisualStyleBackColor = False
        '
        'rLimited
        '
        Me.rLimited.AutoSize = True
        Me.rLimited.BackColor = System.Drawing.Color.Transparent
        Me.rLimited.Checked = True
        Me.rLimited.Location = New System.Drawing.Point(8, 19)
        Me.rLimited.Name = "rLimited"
        Me.rLimited.Size = New System.Drawing.Size(74, 17)
        Me.rLimited.TabIndex = 6
        Me.rLimited.TabStop = True
        Me.rLimited.Text = "Limited to "
        Me.rLimited.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(127, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "characters"
        '
        'txtNumCharacters
        '
        Me.txtNumCharacters.AcceptsReturn = False
        Me.txtNumCharacters.AutoCompleteCustomSource = Nothing
        Me.txtNumCharacters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNumCharacters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtNumCharacters.EditValue = "100"
        Me.txtNumCharacters.Location = New System.Drawing.Point(78, 18)
        Me.txtNumCharacters.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNumCharacters.Name = "txtNumCharacters"
        Me.txtNumCharacters.PasswordChar = ""
        Me.txtNumCharacters.ShortCutsEnabled = False
        Me.txtNumCharacters.Size = New System.Drawing.Size(46, 20)
        Me.txtNumCharacters.TabIndex = 8
        Me.txtNumCharacters.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'pnlText
        '
        Me.pnlText.BackColor = System.Drawing.Color.Transparent
        Me.pnlText.Controls.Add(Me.txtNumCharacters)
        Me.pnlText.Controls.Add(Me.Label4)
        Me.pnlText.Controls.Add(Me.Label3)
        Me.pnlText.Controls.Add(Me.rLimited)
        Me.pnlText.Controls.Add(Me.rUnlimited)
        Me.pnlText.Location = New System.Drawing.Point(7, 155)
        Me.pnlText.Name = "pnlText"
        Me.pnlText.Size = New System.Drawing.Size(188, 63)
        Me.pnlText.TabIndex = 9
        Me.pnlText.Visible = False
        '
        'pnlNumeric
        '
        Me.pnlNumeric.Controls.Add(Me.nudDecimalPlaces)
        Me.pnlNumeric.Controls.Add(Me.Label5)
        Me.pnlNumeric.Location = New System.Drawing.Point(7, 155)
        Me.pnlNumeric.Name = "pnlNumeric"
        Me.pnlNumeric.Size = New System.Drawing.Size(188, 63)
        Me.pnlNumeric.TabIndex = 10
        Me.pnlNumeric.Visible = False
        '
        'nudDecimalPlaces
        '
        Me.nudDecimalPlaces.DecimalPlaces = 0
        Me.nudDecimalPlaces.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDecimalPlaces.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDecimalPlaces.Location = New System.Drawing.Point(93, 5)
        Me.nudDecimalPlaces.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDecimalPlaces.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDecimalPlaces.Name = "nudDecimalPlaces"
        Me.nudDecimalPlaces.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudDecimalPlaces.Properties.DisplayFormat.FormatString = "N0"
        Me.nudDecimalPlaces.Properties.EditFormat.FormatString = "N0"
        Me.nudDecimalPlaces.Properties.IsFloatValue = False
        Me.nudDecimalPlaces.Properties.Mask.EditMask = "N0"
        Me.nudDecimalPlaces.Size = New System.Drawing.Size(47, 20)
        Me.nudDecimalPlaces.TabIndex = 1
        Me.nudDecimalPlaces.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudDecimalPlaces.ThousandsSeparator = ","
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Decimial Places:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(198, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "System Name:"
        '
        'lblSystemName
        '
        Me.lblSystemName.AutoSize = True
        Me.lblSystemName.BackColor = System.Drawing.Color.Transparent
        Me.lblSystemName.Location = New System.Drawing.Point(201, 73)
        Me.lblSystemName.Name = "lblSystemName"
        Me.lblSystemName.Size = New System.Drawing.Size(74, 13)
        Me.lblSystemName.TabIndex = 12
        Me.lblSystemName.Text = "[Not Created]"
        '
        'btnCancel
        '
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.Location = New System.Drawing.Point(257, 268)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(52, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.Location = New System.Drawing.Point(199, 268)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(52, 23)
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'cboUseFor
        '
        Me.cboUseFor.AutoCompleteCustomSource = resources.GetObject("cboUseFor.AutoCompleteCustomSource")
        Me.cboUseFor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboUseFor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboUseFor.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboUseFor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUseFor.DropDownWidth = 0
        Me.cboUseFor.DroppedDown = False
        Me.cboUseFor.FormattingEnabled = False
        Me.cboUseFor.Items.Add("Units")
        Me.cboUseFor.Items.Add("Common Areas")
        Me.cboUseFor.Items.Add("Both")
        Me.cboUseFor.Location = New System.Drawing.Point(7, 70)
        Me.cboUseFor.MaxDropDownItems = 7
        Me.cboUseFor.Name = "cboUseFor"
        Me.cboUseFor.Size = New System.Drawing.Size(165, 20)
        Me.cboUseFor.Sorted = False
        Me.cboUseFor.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(4, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Use Custom Field For:"
        '
        'chkDisplayOnPlat
        '
        Me.chkDisplayOnPlat.AutoCheck = False
        Me.chkDisplayOnPlat.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayOnPlat.Enabled = False
        Me.chkDisplayOnPlat.Location = New System.Drawing.Point(7, 231)
        Me.chkDisplayOnPlat.Name = "chkDisplayOnPlat"
        Me.chkDisplayOnPlat.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayOnPlat.Properties.Appearance.Options.UseBackColor = True
        Me.chkDisplayOnPlat.Properties.Caption = "Display On Plat"
        Me.chkDisplayOnPlat.Size = New System.Drawing.Size(104, 19)
        Me.chkDisplayOnPlat.TabIndex = 20
        Me.chkDisplayOnPlat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayOnPlat.UseVisualStyleBackColor = False
        '
        'btnDisplayOptions
        '
        Me.btnDisplayOptions.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDisplayOptions.Enabled = False
        Me.btnDisplayOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDisplayOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDisplayOptions.ImageKey = ""
        Me.btnDisplayOptions.Location = New System.Drawing.Point(111, 228)
        Me.btnDisplayOptions.Name = "btnDisplayOptions"
        Me.btnDisplayOptions.Size = New System.Drawing.Size(110, 23)
        Me.btnDisplayOptions.TabIndex = 19
        Me.btnDisplayOptions.Text = "Display Options..."
        Me.btnDisplayOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDisplayOptions.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDisplayOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDisplayOptions.UseVisualStyleBackColor = False
        '
        'frmCustomFields
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(316, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkDisplayOnPlat)
        Me.Controls.Add(Me.btnDisplayOptions)
        Me.Controls.Add(Me.cboUseFor)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblSystemName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboDataTypes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlText)
        Me.Controls.Add(Me.pnlNumeric)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomFields"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Custom Field"
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDataTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDataTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumCharacters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlText.ResumeLayout(False)
        Me.pnlText.PerformLayout()
        Me.pnlNumeric.ResumeLayout(False)
        Me.pnlNumeric.PerformLayout()
        CType(Me.nudDecimalPlaces.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDecimalPlaces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUseFor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUseFor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayOnPlat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayOnPlat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDisplayOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboDataTypes As ControlsLib.BMComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rUnlimited As ControlsLib.BMRadioButton
    Friend WithEvents rLimited As ControlsLib.BMRadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNumCharacters As ControlsLib.DJTextBox
    Friend WithEvents pnlText As System.Windows.Forms.Panel
    Friend WithEvents pnlNumeric As System.Windows.Forms.Panel
    Friend WithEvents nudDecimalPlaces As ControlsLib.DJNumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblSystemName As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents cboUseFor As ControlsLib.BMComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkDisplayOnPlat As ControlsLib.TGCheckBox
    Friend WithEvents btnDisplayOptions As ControlsLib.DJButton
End Class
