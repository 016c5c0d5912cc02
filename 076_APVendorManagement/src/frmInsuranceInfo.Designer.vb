<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsuranceInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInsuranceInfo))
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New ControlsLib.DJTextBox()
        Me.txtInsuranceCompany = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboInsuranceTypes = New ControlsLib.BMComboBox()
        Me.txtPolicyNumber = New ControlsLib.DJTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dpBegin = New ControlsLib.BMDatePicker()
        Me.dpExpire = New ControlsLib.BMDatePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAmount = New ControlsLib.DJTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDeductible = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtNotes = New ControlsLib.BMMultiLineTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAgentName = New ControlsLib.DJTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtAddress1 = New ControlsLib.DJTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtAddress2 = New ControlsLib.DJTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCity = New ControlsLib.DJTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtState = New ControlsLib.DJTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCountry = New ControlsLib.DJTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtZip = New ControlsLib.DJTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.chkMgmtCoAddlInsured = New ControlsLib.TGCheckBox()
        Me.chkHoldPayments = New ControlsLib.TGCheckBox()
        Me.txtCell = New ControlsLib.DJTextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtEmail = New ControlsLib.DJTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtPhone = New ControlsLib.DJTextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtFax = New ControlsLib.DJTextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtAgentCompanyName = New ControlsLib.DJTextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnManageTypes = New ControlsLib.DJButton()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInsuranceCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInsuranceTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInsuranceTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPolicyNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBegin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBegin.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBegin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpExpire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpExpire.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpExpire.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDeductible.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAgentName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMgmtCoAddlInsured, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMgmtCoAddlInsured.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHoldPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHoldPayments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCell.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAgentCompanyName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnManageTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.ImageList1.Images.SetKeyName(9, "PropertiesHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(440, 469)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 99
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(360, 469)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 98
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Name (description):"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(9, 24)
        Me.txtName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = ""
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(236, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtInsuranceCompany
        '
        Me.txtInsuranceCompany.AcceptsReturn = False
        Me.txtInsuranceCompany.AutoCompleteCustomSource = Nothing
        Me.txtInsuranceCompany.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtInsuranceCompany.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtInsuranceCompany.Location = New System.Drawing.Point(9, 121)
        Me.txtInsuranceCompany.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtInsuranceCompany.Name = "txtInsuranceCompany"
        Me.txtInsuranceCompany.PasswordChar = ""
        Me.txtInsuranceCompany.ShortCutsEnabled = False
        Me.txtInsuranceCompany.Size = New System.Drawing.Size(236, 20)
        Me.txtInsuranceCompany.TabIndex = 2
        Me.txtInsuranceCompany.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Insurance Company:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(6, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Type of Insurance:"
        '
        'cboInsuranceTypes
        '
        Me.cboInsuranceTypes.AutoCompleteCustomSource = resources.GetObject("cboInsuranceTypes.AutoCompleteCustomSource")
        Me.cboInsuranceTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboInsuranceTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboInsuranceTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboInsuranceTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboInsuranceTypes.DropDownWidth = 0
        Me.cboInsuranceTypes.DroppedDown = False
        Me.cboInsuranceTypes.FormattingEnabled = False
        Me.cboInsuranceTypes.Location = New System.Drawing.Point(9, 73)
        Me.cboInsuranceTypes.MaxDropDownItems = 7
        Me.cboInsuranceTypes.Name = "cboInsuranceTypes"
        Me.cboInsuranceTypes.Size = New System.Drawing.Size(236, 20)
        Me.cboInsuranceTypes.Sorted = False
        Me.cboInsuranceTypes.TabIndex = 1
        '
        'txtPolicyNumber
        '
        Me.txtPolicyNumber.AcceptsReturn = False
        Me.txtPolicyNumber.AutoCompleteCustomSource = Nothing
        Me.txtPolicyNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPolicyNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPolicyNumber.Location = New System.Drawing.Point(9, 265)
        Me.txtPolicyNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPolicyNumber.Name = "txtPolicyNumber"
        Me.txtPolicyNumber.PasswordChar = ""
        Me.txtPolicyNumber.ShortCutsEnabled = False
        Me.txtPolicyNumber.Size = New System.Drawing.Size(159, 20)
        Me.txtPolicyNumber.TabIndex = 5
        Me.txtPolicyNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(6, 249)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Policy #:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(6, 297)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Begin Date:"
        '
        'dpBegin
        '
        Me.dpBegin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpBegin.Checked = False
        Me.dpBegin.CustomFormat = "d"
        Me.dpBegin.DisplayWhenDisabled = False
        Me.dpBegin.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpBegin.Format = Nothing
        Me.dpBegin.Location = New System.Drawing.Point(9, 313)
        Me.dpBegin.Name = "dpBegin"
        Me.dpBegin.OverrideParentEnabledCheck = False
        Me.dpBegin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, True, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", Nothing, Nothing, True)})
        Me.dpBegin.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dpBegin.Properties.NullText = " "
        Me.dpBegin.ShowCheckBox = True
        Me.dpBegin.Size = New System.Drawing.Size(115, 20)
        Me.dpBegin.TabIndex = 6
        Me.dpBegin.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'dpExpire
        '
        Me.dpExpire.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpExpire.Checked = False
        Me.dpExpire.CustomFormat = "d"
        Me.dpExpire.DisplayWhenDisabled = False
        Me.dpExpire.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpExpire.Format = Nothing
        Me.dpExpire.Location = New System.Drawing.Point(130, 313)
        Me.dpExpire.Name = "dpExpire"
        Me.dpExpire.OverrideParentEnabledCheck = False
        Me.dpExpire.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, True, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, "", Nothing, Nothing, True)})
        Me.dpExpire.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dpExpire.Properties.NullText = " "
        Me.dpExpire.ShowCheckBox = True
        Me.dpExpire.Size = New System.Drawing.Size(115, 20)
        Me.dpExpire.TabIndex = 7
        Me.dpExpire.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(127, 297)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Expiration Date:"
        '
        'txtAmount
        '
        Me.txtAmount.AcceptsReturn = False
        Me.txtAmount.AutoCompleteCustomSource = Nothing
        Me.txtAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAmount.Location = New System.Drawing.Point(9, 358)
        Me.txtAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.PasswordChar = ""
        Me.txtAmount.ShortCutsEnabled = False
        Me.txtAmount.Size = New System.Drawing.Size(115, 20)
        Me.txtAmount.TabIndex = 8
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(6, 342)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Amount:"
        '
        'txtDeductible
        '
        Me.txtDeductible.AcceptsReturn = False
        Me.txtDeductible.AutoCompleteCustomSource = Nothing
        Me.txtDeductible.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDeductible.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDeductible.Location = New System.Drawing.Point(130, 358)
        Me.txtDeductible.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDeductible.Name = "txtDeductible"
        Me.txtDeductible.PasswordChar = ""
        Me.txtDeductible.ShortCutsEnabled = False
        Me.txtDeductible.Size = New System.Drawing.Size(115, 20)
        Me.txtDeductible.TabIndex = 9
        Me.txtDeductible.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(127, 342)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Deductible:"
        '
        'txtNotes
        '
        Me.txtNotes.AcceptsReturn = True
        Me.txtNotes.AcceptsTab = False
        Me.txtNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Location = New System.Drawing.Point(9, 416)
        Me.txtNotes.MultiLine = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(236, 71)
        Me.txtNotes.TabIndex = 10
        Me.txtNotes.WordWrap = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(6, 400)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Notes:"
        '
        'txtAgentName
        '
        Me.txtAgentName.AcceptsReturn = False
        Me.txtAgentName.AutoCompleteCustomSource = Nothing
        Me.txtAgentName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAgentName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAgentName.Location = New System.Drawing.Point(9, 169)
        Me.txtAgentName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAgentName.Name = "txtAgentName"
        Me.txtAgentName.PasswordChar = ""
        Me.txtAgentName.ShortCutsEnabled = False
        Me.txtAgentName.Size = New System.Drawing.Size(236, 20)
        Me.txtAgentName.TabIndex = 3
        Me.txtAgentName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(6, 153)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 13)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "Agent Name:"
        '
        'txtAddress1
        '
        Me.txtAddress1.AcceptsReturn = False
        Me.txtAddress1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress1.AutoCompleteCustomSource = Nothing
        Me.txtAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress1.Location = New System.Drawing.Point(302, 24)
        Me.txtAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.PasswordChar = ""
        Me.txtAddress1.ShortCutsEnabled = False
        Me.txtAddress1.Size = New System.Drawing.Size(208, 20)
        Me.txtAddress1.TabIndex = 11
        Me.txtAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(299, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 13)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Address 1:"
        '
        'txtAddress2
        '
        Me.txtAddress2.AcceptsReturn = False
        Me.txtAddress2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress2.AutoCompleteCustomSource = Nothing
        Me.txtAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress2.Location = New System.Drawing.Point(302, 73)
        Me.txtAddress2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.PasswordChar = ""
        Me.txtAddress2.ShortCutsEnabled = False
        Me.txtAddress2.Size = New System.Drawing.Size(208, 20)
        Me.txtAddress2.TabIndex = 12
        Me.txtAddress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(299, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 13)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Address 2:"
        '
        'txtCity
        '
        Me.txtCity.AcceptsReturn = False
        Me.txtCity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCity.AutoCompleteCustomSource = Nothing
        Me.txtCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCity.Location = New System.Drawing.Point(302, 120)
        Me.txtCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCity.Name = "txtCity"
        Me.txtCity.PasswordChar = ""
        Me.txtCity.ShortCutsEnabled = False
        Me.txtCity.Size = New System.Drawing.Size(208, 20)
        Me.txtCity.TabIndex = 13
        Me.txtCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(299, 104)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(30, 13)
        Me.Label13.TabIndex = 40
        Me.Label13.Text = "City:"
        '
        'txtState
        '
        Me.txtState.AcceptsReturn = False
        Me.txtState.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtState.AutoCompleteCustomSource = Nothing
        Me.txtState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtState.Location = New System.Drawing.Point(302, 168)
        Me.txtState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtState.Name = "txtState"
        Me.txtState.PasswordChar = ""
        Me.txtState.ShortCutsEnabled = False
        Me.txtState.Size = New System.Drawing.Size(96, 20)
        Me.txtState.TabIndex = 14
        Me.txtState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(299, 152)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "State:"
        '
        'txtCountry
        '
        Me.txtCountry.AcceptsReturn = False
        Me.txtCountry.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCountry.AutoCompleteCustomSource = Nothing
        Me.txtCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCountry.Location = New System.Drawing.Point(302, 216)
        Me.txtCountry.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.PasswordChar = ""
        Me.txtCountry.ShortCutsEnabled = False
        Me.txtCountry.Size = New System.Drawing.Size(96, 20)
        Me.txtCountry.TabIndex = 16
        Me.txtCountry.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(299, 200)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 13)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "Country:"
        '
        'txtZip
        '
        Me.txtZip.AcceptsReturn = False
        Me.txtZip.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZip.AutoCompleteCustomSource = Nothing
        Me.txtZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtZip.Location = New System.Drawing.Point(414, 168)
        Me.txtZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZip.Name = "txtZip"
        Me.txtZip.PasswordChar = ""
        Me.txtZip.ShortCutsEnabled = False
        Me.txtZip.Size = New System.Drawing.Size(96, 20)
        Me.txtZip.TabIndex = 15
        Me.txtZip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(411, 152)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 13)
        Me.Label16.TabIndex = 46
        Me.Label16.Text = "Zip Code:"
        '
        'chkMgmtCoAddlInsured
        '
        Me.chkMgmtCoAddlInsured.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMgmtCoAddlInsured.AutoCheck = False
        Me.chkMgmtCoAddlInsured.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkMgmtCoAddlInsured.Location = New System.Drawing.Point(302, 348)
        Me.chkMgmtCoAddlInsured.Name = "chkMgmtCoAddlInsured"
        Me.chkMgmtCoAddlInsured.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMgmtCoAddlInsured.Properties.Appearance.Options.UseBackColor = True
        Me.chkMgmtCoAddlInsured.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMgmtCoAddlInsured.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMgmtCoAddlInsured.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkMgmtCoAddlInsured.Properties.AutoHeight = False
        Me.chkMgmtCoAddlInsured.Properties.Caption = "Management Company named as additional insured"
        Me.chkMgmtCoAddlInsured.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMgmtCoAddlInsured.Size = New System.Drawing.Size(225, 30)
        Me.chkMgmtCoAddlInsured.TabIndex = 21
        Me.chkMgmtCoAddlInsured.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkMgmtCoAddlInsured.UseVisualStyleBackColor = False
        '
        'chkHoldPayments
        '
        Me.chkHoldPayments.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkHoldPayments.AutoCheck = False
        Me.chkHoldPayments.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHoldPayments.Location = New System.Drawing.Point(302, 384)
        Me.chkHoldPayments.Name = "chkHoldPayments"
        Me.chkHoldPayments.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkHoldPayments.Properties.Appearance.Options.UseBackColor = True
        Me.chkHoldPayments.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHoldPayments.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkHoldPayments.Properties.AutoHeight = False
        Me.chkHoldPayments.Properties.Caption = "Hold Payments on Expiration"
        Me.chkHoldPayments.Size = New System.Drawing.Size(161, 17)
        Me.chkHoldPayments.TabIndex = 22
        Me.chkHoldPayments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHoldPayments.UseVisualStyleBackColor = False
        '
        'txtCell
        '
        Me.txtCell.AcceptsReturn = False
        Me.txtCell.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCell.AutoCompleteCustomSource = Nothing
        Me.txtCell.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCell.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCell.Location = New System.Drawing.Point(414, 265)
        Me.txtCell.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCell.Name = "txtCell"
        Me.txtCell.PasswordChar = ""
        Me.txtCell.ShortCutsEnabled = False
        Me.txtCell.Size = New System.Drawing.Size(96, 20)
        Me.txtCell.TabIndex = 19
        Me.txtCell.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(411, 249)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(28, 13)
        Me.Label17.TabIndex = 105
        Me.Label17.Text = "Cell:"
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = False
        Me.txtEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.AutoCompleteCustomSource = Nothing
        Me.txtEmail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEmail.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtEmail.Location = New System.Drawing.Point(302, 313)
        Me.txtEmail.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.PasswordChar = ""
        Me.txtEmail.ShortCutsEnabled = False
        Me.txtEmail.Size = New System.Drawing.Size(208, 20)
        Me.txtEmail.TabIndex = 20
        Me.txtEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(299, 297)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(35, 13)
        Me.Label18.TabIndex = 104
        Me.Label18.Text = "Email:"
        '
        'txtPhone
        '
        Me.txtPhone.AcceptsReturn = False
        Me.txtPhone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPhone.AutoCompleteCustomSource = Nothing
        Me.txtPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPhone.Location = New System.Drawing.Point(302, 265)
        Me.txtPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.PasswordChar = ""
        Me.txtPhone.ShortCutsEnabled = False
        Me.txtPhone.Size = New System.Drawing.Size(96, 20)
        Me.txtPhone.TabIndex = 18
        Me.txtPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(299, 249)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 103
        Me.Label19.Text = "Phone:"
        '
        'txtFax
        '
        Me.txtFax.AcceptsReturn = False
        Me.txtFax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFax.AutoCompleteCustomSource = Nothing
        Me.txtFax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFax.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFax.Location = New System.Drawing.Point(414, 217)
        Me.txtFax.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFax.Name = "txtFax"
        Me.txtFax.PasswordChar = ""
        Me.txtFax.ShortCutsEnabled = False
        Me.txtFax.Size = New System.Drawing.Size(96, 20)
        Me.txtFax.TabIndex = 17
        Me.txtFax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(411, 201)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(29, 13)
        Me.Label20.TabIndex = 107
        Me.Label20.Text = "Fax:"
        '
        'txtAgentCompanyName
        '
        Me.txtAgentCompanyName.AcceptsReturn = False
        Me.txtAgentCompanyName.AutoCompleteCustomSource = Nothing
        Me.txtAgentCompanyName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAgentCompanyName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAgentCompanyName.Location = New System.Drawing.Point(9, 217)
        Me.txtAgentCompanyName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAgentCompanyName.Name = "txtAgentCompanyName"
        Me.txtAgentCompanyName.PasswordChar = ""
        Me.txtAgentCompanyName.ShortCutsEnabled = False
        Me.txtAgentCompanyName.Size = New System.Drawing.Size(236, 20)
        Me.txtAgentCompanyName.TabIndex = 4
        Me.txtAgentCompanyName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(6, 201)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(118, 13)
        Me.Label21.TabIndex = 109
        Me.Label21.Text = "Agent Company Name:"
        '
        'btnManageTypes
        '
        Me.btnManageTypes.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnManageTypes.Appearance.Options.UseFont = True
        Me.btnManageTypes.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManageTypes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnManageTypes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManageTypes.ImageKey = ""
        Me.btnManageTypes.Location = New System.Drawing.Point(246, 72)
        Me.btnManageTypes.Name = "btnManageTypes"
        Me.btnManageTypes.Size = New System.Drawing.Size(50, 22)
        Me.btnManageTypes.TabIndex = 110
        Me.btnManageTypes.Text = "MANAGE"
        Me.btnManageTypes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManageTypes.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManageTypes.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnManageTypes.UseVisualStyleBackColor = False
        '
        'frmInsuranceInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 501)
        Me.Controls.Add(Me.btnManageTypes)
        Me.Controls.Add(Me.txtAgentCompanyName)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtCell)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.chkHoldPayments)
        Me.Controls.Add(Me.chkMgmtCoAddlInsured)
        Me.Controls.Add(Me.txtZip)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtCountry)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtState)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtAddress2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtAddress1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtAgentName)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtDeductible)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.dpExpire)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.dpBegin)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPolicyNumber)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboInsuranceTypes)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtInsuranceCompany)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(535, 540)
        Me.Name = "frmInsuranceInfo"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Insurance Information"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInsuranceCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInsuranceTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInsuranceTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPolicyNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBegin.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBegin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBegin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpExpire.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpExpire.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpExpire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDeductible.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAgentName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMgmtCoAddlInsured.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMgmtCoAddlInsured, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHoldPayments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHoldPayments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCell.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAgentCompanyName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnManageTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As ControlsLib.DJTextBox
    Friend WithEvents txtInsuranceCompany As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboInsuranceTypes As ControlsLib.BMComboBox
    Friend WithEvents txtPolicyNumber As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dpBegin As ControlsLib.BMDatePicker
    Friend WithEvents dpExpire As ControlsLib.BMDatePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtAmount As ControlsLib.DJTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDeductible As ControlsLib.DJTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtNotes As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtAgentName As ControlsLib.DJTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtAddress1 As ControlsLib.DJTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtAddress2 As ControlsLib.DJTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCity As ControlsLib.DJTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtState As ControlsLib.DJTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCountry As ControlsLib.DJTextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtZip As ControlsLib.DJTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chkMgmtCoAddlInsured As ControlsLib.TGCheckBox
    Friend WithEvents chkHoldPayments As ControlsLib.TGCheckBox
    Friend WithEvents txtCell As ControlsLib.DJTextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As ControlsLib.DJTextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtPhone As ControlsLib.DJTextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtFax As ControlsLib.DJTextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtAgentCompanyName As ControlsLib.DJTextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnManageTypes As ControlsLib.DJButton
End Class
