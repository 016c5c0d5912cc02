<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCentralDisbursingSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCentralDisbursingSettings))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtOfficialAddress2 = New ControlsLib.DJTextBox()
        Me.txtOfficialAddress1 = New ControlsLib.DJTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtOfficialCountry = New ControlsLib.DJTextBox()
        Me.txtOfficialCity = New ControlsLib.DJTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtOfficialZip = New ControlsLib.DJTextBox()
        Me.txtOfficialState = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboCheckSettings = New ControlsLib.BMComboBox()
        Me.rSelect = New System.Windows.Forms.RadioButton()
        Me.rMaster = New System.Windows.Forms.RadioButton()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCheckName = New ControlsLib.DJTextBox()
        Me.txtTaxIDNumber = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPhone = New ControlsLib.DJTextBox()
        Me.cmbFirstSigner = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbSecondSigner = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtStateTaxID = New ControlsLib.DJTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        CType(Me.txtOfficialAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cboCheckSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCheckSettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheckName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaxIDNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFirstSigner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSecondSigner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStateTaxID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(10, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 17)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "Address:"
        '
        'txtOfficialAddress2
        '
        Me.txtOfficialAddress2.AcceptsReturn = False
        Me.txtOfficialAddress2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOfficialAddress2.AutoCompleteCustomSource = Nothing
        Me.txtOfficialAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialAddress2.Location = New System.Drawing.Point(14, 126)
        Me.txtOfficialAddress2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOfficialAddress2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialAddress2.Name = "txtOfficialAddress2"
        Me.txtOfficialAddress2.PasswordChar = ""
        Me.txtOfficialAddress2.ShortCutsEnabled = False
        Me.txtOfficialAddress2.Size = New System.Drawing.Size(395, 22)
        Me.txtOfficialAddress2.TabIndex = 2
        Me.txtOfficialAddress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtOfficialAddress1
        '
        Me.txtOfficialAddress1.AcceptsReturn = False
        Me.txtOfficialAddress1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOfficialAddress1.AutoCompleteCustomSource = Nothing
        Me.txtOfficialAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialAddress1.Location = New System.Drawing.Point(14, 76)
        Me.txtOfficialAddress1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOfficialAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialAddress1.Name = "txtOfficialAddress1"
        Me.txtOfficialAddress1.PasswordChar = ""
        Me.txtOfficialAddress1.ShortCutsEnabled = False
        Me.txtOfficialAddress1.Size = New System.Drawing.Size(395, 22)
        Me.txtOfficialAddress1.TabIndex = 1
        Me.txtOfficialAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(10, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 17)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Address Line 2:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(10, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 17)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "City:"
        '
        'txtOfficialCountry
        '
        Me.txtOfficialCountry.AcceptsReturn = False
        Me.txtOfficialCountry.AutoCompleteCustomSource = Nothing
        Me.txtOfficialCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialCountry.Location = New System.Drawing.Point(14, 224)
        Me.txtOfficialCountry.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOfficialCountry.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialCountry.Name = "txtOfficialCountry"
        Me.txtOfficialCountry.PasswordChar = ""
        Me.txtOfficialCountry.ShortCutsEnabled = False
        Me.txtOfficialCountry.Size = New System.Drawing.Size(174, 22)
        Me.txtOfficialCountry.TabIndex = 6
        Me.txtOfficialCountry.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtOfficialCity
        '
        Me.txtOfficialCity.AcceptsReturn = False
        Me.txtOfficialCity.AutoCompleteCustomSource = Nothing
        Me.txtOfficialCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialCity.Location = New System.Drawing.Point(14, 175)
        Me.txtOfficialCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOfficialCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialCity.Name = "txtOfficialCity"
        Me.txtOfficialCity.PasswordChar = ""
        Me.txtOfficialCity.ShortCutsEnabled = False
        Me.txtOfficialCity.Size = New System.Drawing.Size(174, 22)
        Me.txtOfficialCity.TabIndex = 3
        Me.txtOfficialCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(10, 204)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 17)
        Me.Label9.TabIndex = 55
        Me.Label9.Text = "Country:"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(208, 155)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 17)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = "State/Province:"
        '
        'txtOfficialZip
        '
        Me.txtOfficialZip.AcceptsReturn = False
        Me.txtOfficialZip.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOfficialZip.AutoCompleteCustomSource = Nothing
        Me.txtOfficialZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialZip.Location = New System.Drawing.Point(336, 175)
        Me.txtOfficialZip.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOfficialZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialZip.Name = "txtOfficialZip"
        Me.txtOfficialZip.PasswordChar = ""
        Me.txtOfficialZip.ShortCutsEnabled = False
        Me.txtOfficialZip.Size = New System.Drawing.Size(73, 22)
        Me.txtOfficialZip.TabIndex = 5
        Me.txtOfficialZip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtOfficialState
        '
        Me.txtOfficialState.AcceptsReturn = False
        Me.txtOfficialState.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOfficialState.AutoCompleteCustomSource = Nothing
        Me.txtOfficialState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialState.Location = New System.Drawing.Point(211, 176)
        Me.txtOfficialState.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOfficialState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialState.Name = "txtOfficialState"
        Me.txtOfficialState.PasswordChar = ""
        Me.txtOfficialState.ShortCutsEnabled = False
        Me.txtOfficialState.Size = New System.Drawing.Size(92, 22)
        Me.txtOfficialState.TabIndex = 4
        Me.txtOfficialState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(334, 155)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 17)
        Me.Label8.TabIndex = 54
        Me.Label8.Text = "Zip Code:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.cboCheckSettings)
        Me.Panel1.Controls.Add(Me.rSelect)
        Me.Panel1.Controls.Add(Me.rMaster)
        Me.Panel1.Location = New System.Drawing.Point(13, 373)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(394, 65)
        Me.Panel1.TabIndex = 11
        '
        'cboCheckSettings
        '
        Me.cboCheckSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCheckSettings.AutoCompleteCustomSource = resources.GetObject("cboCheckSettings.AutoCompleteCustomSource")
        Me.cboCheckSettings.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCheckSettings.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCheckSettings.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCheckSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCheckSettings.DropDownWidth = 0
        Me.cboCheckSettings.DroppedDown = False
        Me.cboCheckSettings.Enabled = False
        Me.cboCheckSettings.FormattingEnabled = False
        Me.cboCheckSettings.Location = New System.Drawing.Point(136, 30)
        Me.cboCheckSettings.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboCheckSettings.MaxDropDownItems = 7
        Me.cboCheckSettings.Name = "cboCheckSettings"
        Me.cboCheckSettings.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCheckSettings.Size = New System.Drawing.Size(244, 22)
        Me.cboCheckSettings.Sorted = False
        Me.cboCheckSettings.TabIndex = 2
        '
        'rSelect
        '
        Me.rSelect.AutoSize = True
        Me.rSelect.Location = New System.Drawing.Point(14, 31)
        Me.rSelect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rSelect.Name = "rSelect"
        Me.rSelect.Size = New System.Drawing.Size(127, 21)
        Me.rSelect.TabIndex = 1
        Me.rSelect.Text = "Selected layout:"
        Me.rSelect.UseVisualStyleBackColor = False
        '
        'rMaster
        '
        Me.rMaster.AutoSize = True
        Me.rMaster.Checked = True
        Me.rMaster.Location = New System.Drawing.Point(14, 4)
        Me.rMaster.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rMaster.Name = "rMaster"
        Me.rMaster.Size = New System.Drawing.Size(192, 21)
        Me.rMaster.TabIndex = 0
        Me.rMaster.TabStop = True
        Me.rMaster.Text = "Use master 'Default' layout"
        Me.rMaster.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(10, 352)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(98, 17)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "Check Layout:"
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
        Me.btnCancel.Location = New System.Drawing.Point(323, 577)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 33)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(230, 577)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 33)
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(249, 17)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Name to appear on checks and 1099's:"
        '
        'txtCheckName
        '
        Me.txtCheckName.AcceptsReturn = False
        Me.txtCheckName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCheckName.AutoCompleteCustomSource = Nothing
        Me.txtCheckName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCheckName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCheckName.Location = New System.Drawing.Point(14, 27)
        Me.txtCheckName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCheckName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCheckName.Name = "txtCheckName"
        Me.txtCheckName.PasswordChar = ""
        Me.txtCheckName.ShortCutsEnabled = False
        Me.txtCheckName.Size = New System.Drawing.Size(395, 22)
        Me.txtCheckName.TabIndex = 0
        Me.txtCheckName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtTaxIDNumber
        '
        Me.txtTaxIDNumber.AcceptsReturn = False
        Me.txtTaxIDNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaxIDNumber.AutoCompleteCustomSource = Nothing
        Me.txtTaxIDNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTaxIDNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtTaxIDNumber.Location = New System.Drawing.Point(14, 271)
        Me.txtTaxIDNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTaxIDNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTaxIDNumber.Name = "txtTaxIDNumber"
        Me.txtTaxIDNumber.PasswordChar = ""
        Me.txtTaxIDNumber.ShortCutsEnabled = False
        Me.txtTaxIDNumber.Size = New System.Drawing.Size(395, 22)
        Me.txtTaxIDNumber.TabIndex = 8
        Me.txtTaxIDNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(10, 251)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 17)
        Me.Label2.TabIndex = 66
        Me.Label2.Text = "Federal Tax ID:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(211, 204)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 17)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "Phone:"
        '
        'txtPhone
        '
        Me.txtPhone.AcceptsReturn = False
        Me.txtPhone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPhone.AutoCompleteCustomSource = Nothing
        Me.txtPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPhone.Location = New System.Drawing.Point(215, 224)
        Me.txtPhone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.PasswordChar = ""
        Me.txtPhone.ShortCutsEnabled = False
        Me.txtPhone.Size = New System.Drawing.Size(196, 22)
        Me.txtPhone.TabIndex = 7
        Me.txtPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cmbFirstSigner
        '
        Me.cmbFirstSigner.AllowDrop = True
        Me.cmbFirstSigner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFirstSigner.Location = New System.Drawing.Point(14, 472)
        Me.cmbFirstSigner.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbFirstSigner.Name = "cmbFirstSigner"
        Me.cmbFirstSigner.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFirstSigner.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbFirstSigner.Size = New System.Drawing.Size(395, 22)
        Me.cmbFirstSigner.TabIndex = 12
        '
        'cmbSecondSigner
        '
        Me.cmbSecondSigner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSecondSigner.Location = New System.Drawing.Point(14, 528)
        Me.cmbSecondSigner.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbSecondSigner.Name = "cmbSecondSigner"
        Me.cmbSecondSigner.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSecondSigner.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbSecondSigner.Size = New System.Drawing.Size(395, 22)
        Me.cmbSecondSigner.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(10, 452)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(122, 17)
        Me.Label10.TabIndex = 71
        Me.Label10.Text = "First Check Signer:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(10, 508)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(143, 17)
        Me.Label11.TabIndex = 72
        Me.Label11.Text = "Second Check Signer:"
        '
        'txtStateTaxID
        '
        Me.txtStateTaxID.AcceptsReturn = False
        Me.txtStateTaxID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStateTaxID.AutoCompleteCustomSource = Nothing
        Me.txtStateTaxID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStateTaxID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStateTaxID.Location = New System.Drawing.Point(14, 317)
        Me.txtStateTaxID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtStateTaxID.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStateTaxID.Name = "txtStateTaxID"
        Me.txtStateTaxID.PasswordChar = ""
        Me.txtStateTaxID.ShortCutsEnabled = False
        Me.txtStateTaxID.Size = New System.Drawing.Size(395, 22)
        Me.txtStateTaxID.TabIndex = 9
        Me.txtStateTaxID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(10, 297)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 17)
        Me.Label12.TabIndex = 74
        Me.Label12.Text = "State Tax ID:"
        '
        'frmCentralDisbursingSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(423, 625)
        Me.Controls.Add(Me.txtStateTaxID)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmbSecondSigner)
        Me.Controls.Add(Me.cmbFirstSigner)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.txtTaxIDNumber)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCheckName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtOfficialAddress2)
        Me.Controls.Add(Me.txtOfficialAddress1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtOfficialCountry)
        Me.Controls.Add(Me.txtOfficialCity)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtOfficialZip)
        Me.Controls.Add(Me.txtOfficialState)
        Me.Controls.Add(Me.Label8)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmCentralDisbursingSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Central Disbursing Settings"
        CType(Me.txtOfficialAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboCheckSettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCheckSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheckName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaxIDNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFirstSigner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSecondSigner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStateTaxID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtOfficialAddress2 As ControlsLib.DJTextBox
    Friend WithEvents txtOfficialAddress1 As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtOfficialCountry As ControlsLib.DJTextBox
    Friend WithEvents txtOfficialCity As ControlsLib.DJTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtOfficialZip As ControlsLib.DJTextBox
    Friend WithEvents txtOfficialState As ControlsLib.DJTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboCheckSettings As ControlsLib.BMComboBox
    Friend WithEvents rSelect As System.Windows.Forms.RadioButton
    Friend WithEvents rMaster As System.Windows.Forms.RadioButton
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCheckName As ControlsLib.DJTextBox
    Friend WithEvents txtTaxIDNumber As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPhone As ControlsLib.DJTextBox
    Friend WithEvents cmbFirstSigner As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbSecondSigner As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtStateTaxID As ControlsLib.DJTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
