<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlternateAddress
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlternateAddress))
        Me.txtCountry = New ControlsLib.DJTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtZip = New ControlsLib.DJTextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtState = New ControlsLib.DJTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtCity = New ControlsLib.DJTextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtAddress2 = New ControlsLib.DJTextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtAddress1 = New ControlsLib.DJTextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtUnitNumber = New ControlsLib.DJTextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.chkSameAsUnit = New ControlsLib.TGCheckBox()
        Me.chkDefault = New ControlsLib.TGCheckBox()
        Me.chkUseMonthDayRange = New ControlsLib.TGCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboStartDay = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboEndDay = New ControlsLib.BMComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboEndMonth = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cboStartMonth = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkCurrent = New ControlsLib.TGCheckBox()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnitNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSameAsUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSameAsUnit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseMonthDayRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseMonthDayRange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStartDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStartDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEndDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEndDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cboEndMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStartMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCurrent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCurrent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtCountry
        '
        Me.txtCountry.AcceptsReturn = False
        Me.txtCountry.AutoCompleteCustomSource = Nothing
        Me.txtCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCountry.Location = New System.Drawing.Point(219, 169)
        Me.txtCountry.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.PasswordChar = ""
        Me.txtCountry.ShortCutsEnabled = False
        Me.txtCountry.Size = New System.Drawing.Size(151, 20)
        Me.txtCountry.TabIndex = 10
        Me.txtCountry.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(160, 172)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(50, 13)
        Me.Label16.TabIndex = 70
        Me.Label16.Text = "Country:"
        '
        'txtZip
        '
        Me.txtZip.AcceptsReturn = False
        Me.txtZip.AutoCompleteCustomSource = Nothing
        Me.txtZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtZip.Location = New System.Drawing.Point(75, 169)
        Me.txtZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZip.Name = "txtZip"
        Me.txtZip.PasswordChar = ""
        Me.txtZip.ShortCutsEnabled = False
        Me.txtZip.Size = New System.Drawing.Size(70, 20)
        Me.txtZip.TabIndex = 9
        Me.txtZip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(11, 172)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 68
        Me.Label17.Text = "Zip Code:"
        '
        'txtState
        '
        Me.txtState.AcceptsReturn = False
        Me.txtState.AutoCompleteCustomSource = Nothing
        Me.txtState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtState.Location = New System.Drawing.Point(75, 143)
        Me.txtState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtState.Name = "txtState"
        Me.txtState.PasswordChar = ""
        Me.txtState.ShortCutsEnabled = False
        Me.txtState.Size = New System.Drawing.Size(295, 20)
        Me.txtState.TabIndex = 8
        Me.txtState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(11, 146)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 13)
        Me.Label18.TabIndex = 66
        Me.Label18.Text = "State/Prov:"
        '
        'txtCity
        '
        Me.txtCity.AcceptsReturn = False
        Me.txtCity.AutoCompleteCustomSource = Nothing
        Me.txtCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCity.Location = New System.Drawing.Point(75, 117)
        Me.txtCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCity.Name = "txtCity"
        Me.txtCity.PasswordChar = ""
        Me.txtCity.ShortCutsEnabled = False
        Me.txtCity.Size = New System.Drawing.Size(295, 20)
        Me.txtCity.TabIndex = 7
        Me.txtCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(11, 120)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(30, 13)
        Me.Label19.TabIndex = 64
        Me.Label19.Text = "City:"
        '
        'txtAddress2
        '
        Me.txtAddress2.AcceptsReturn = False
        Me.txtAddress2.AutoCompleteCustomSource = Nothing
        Me.txtAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress2.Location = New System.Drawing.Point(75, 91)
        Me.txtAddress2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.PasswordChar = ""
        Me.txtAddress2.ShortCutsEnabled = False
        Me.txtAddress2.Size = New System.Drawing.Size(295, 20)
        Me.txtAddress2.TabIndex = 6
        Me.txtAddress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(11, 94)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(59, 13)
        Me.Label20.TabIndex = 62
        Me.Label20.Text = "Address 2:"
        '
        'txtAddress1
        '
        Me.txtAddress1.AcceptsReturn = False
        Me.txtAddress1.AutoCompleteCustomSource = Nothing
        Me.txtAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress1.Location = New System.Drawing.Point(75, 65)
        Me.txtAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.PasswordChar = ""
        Me.txtAddress1.ShortCutsEnabled = False
        Me.txtAddress1.Size = New System.Drawing.Size(295, 20)
        Me.txtAddress1.TabIndex = 5
        Me.txtAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(11, 68)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(59, 13)
        Me.Label21.TabIndex = 60
        Me.Label21.Text = "Address 1:"
        '
        'txtUnitNumber
        '
        Me.txtUnitNumber.AcceptsReturn = False
        Me.txtUnitNumber.AutoCompleteCustomSource = Nothing
        Me.txtUnitNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUnitNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUnitNumber.Location = New System.Drawing.Point(75, 39)
        Me.txtUnitNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUnitNumber.Name = "txtUnitNumber"
        Me.txtUnitNumber.PasswordChar = ""
        Me.txtUnitNumber.ShortCutsEnabled = False
        Me.txtUnitNumber.Size = New System.Drawing.Size(70, 20)
        Me.txtUnitNumber.TabIndex = 4
        Me.txtUnitNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(11, 42)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 13)
        Me.Label22.TabIndex = 58
        Me.Label22.Text = "Unit #:"
        '
        'chkSameAsUnit
        '
        Me.chkSameAsUnit.AutoCheck = False
        Me.chkSameAsUnit.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSameAsUnit.Location = New System.Drawing.Point(12, 12)
        Me.chkSameAsUnit.Name = "chkSameAsUnit"
        Me.chkSameAsUnit.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSameAsUnit.Properties.Appearance.Options.UseBackColor = True
        Me.chkSameAsUnit.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSameAsUnit.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSameAsUnit.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSameAsUnit.Properties.AutoHeight = False
        Me.chkSameAsUnit.Properties.Caption = "Address same as Unit Info"
        Me.chkSameAsUnit.Size = New System.Drawing.Size(178, 19)
        Me.chkSameAsUnit.TabIndex = 1
        Me.chkSameAsUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSameAsUnit.UseVisualStyleBackColor = False
        '
        'chkDefault
        '
        Me.chkDefault.AutoCheck = False
        Me.chkDefault.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefault.Location = New System.Drawing.Point(238, 12)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDefault.Properties.Appearance.Options.UseBackColor = True
        Me.chkDefault.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDefault.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkDefault.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDefault.Properties.AutoHeight = False
        Me.chkDefault.Properties.Caption = "Default Address"
        Me.chkDefault.Size = New System.Drawing.Size(132, 19)
        Me.chkDefault.TabIndex = 2
        Me.chkDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefault.UseVisualStyleBackColor = False
        '
        'chkUseMonthDayRange
        '
        Me.chkUseMonthDayRange.AutoCheck = False
        Me.chkUseMonthDayRange.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseMonthDayRange.Location = New System.Drawing.Point(12, 207)
        Me.chkUseMonthDayRange.Name = "chkUseMonthDayRange"
        Me.chkUseMonthDayRange.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseMonthDayRange.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseMonthDayRange.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseMonthDayRange.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkUseMonthDayRange.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUseMonthDayRange.Properties.AutoHeight = False
        Me.chkUseMonthDayRange.Properties.Caption = "Use Month/Day Range"
        Me.chkUseMonthDayRange.Size = New System.Drawing.Size(137, 19)
        Me.chkUseMonthDayRange.TabIndex = 11
        Me.chkUseMonthDayRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseMonthDayRange.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 74
        Me.Label1.Text = "Start Month:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(17, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 75
        Me.Label2.Text = "Start End:"
        '
        'cboStartDay
        '
        Me.cboStartDay.AutoCompleteCustomSource = CType(resources.GetObject("cboStartDay.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cboStartDay.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboStartDay.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboStartDay.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboStartDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartDay.DropDownWidth = 0
        Me.cboStartDay.DroppedDown = False
        Me.cboStartDay.FormattingEnabled = False
        Me.cboStartDay.Location = New System.Drawing.Point(187, 4)
        Me.cboStartDay.MaxDropDownItems = 7
        Me.cboStartDay.Name = "cboStartDay"
        Me.cboStartDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStartDay.Size = New System.Drawing.Size(38, 20)
        Me.cboStartDay.Sorted = False
        Me.cboStartDay.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(157, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Day:"
        '
        'cboEndDay
        '
        Me.cboEndDay.AutoCompleteCustomSource = CType(resources.GetObject("cboEndDay.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cboEndDay.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboEndDay.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboEndDay.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboEndDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEndDay.DropDownWidth = 0
        Me.cboEndDay.DroppedDown = False
        Me.cboEndDay.FormattingEnabled = False
        Me.cboEndDay.Location = New System.Drawing.Point(187, 31)
        Me.cboEndDay.MaxDropDownItems = 7
        Me.cboEndDay.Name = "cboEndDay"
        Me.cboEndDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboEndDay.Size = New System.Drawing.Size(38, 20)
        Me.cboEndDay.Sorted = False
        Me.cboEndDay.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(157, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Day:"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(222, 308)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 11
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
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(302, 308)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.cboEndMonth)
        Me.Panel1.Controls.Add(Me.cboStartMonth)
        Me.Panel1.Controls.Add(Me.cboEndDay)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cboStartDay)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(3, 226)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(231, 60)
        Me.Panel1.TabIndex = 84
        '
        'cboEndMonth
        '
        Me.cboEndMonth.Location = New System.Drawing.Point(72, 31)
        Me.cboEndMonth.Name = "cboEndMonth"
        Me.cboEndMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboEndMonth.Properties.Items.AddRange(New Object() {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"})
        Me.cboEndMonth.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboEndMonth.Size = New System.Drawing.Size(82, 20)
        Me.cboEndMonth.TabIndex = 2
        '
        'cboStartMonth
        '
        Me.cboStartMonth.Location = New System.Drawing.Point(72, 6)
        Me.cboStartMonth.Name = "cboStartMonth"
        Me.cboStartMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStartMonth.Properties.Items.AddRange(New Object() {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"})
        Me.cboStartMonth.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboStartMonth.Size = New System.Drawing.Size(82, 20)
        Me.cboStartMonth.TabIndex = 0
        '
        'chkCurrent
        '
        Me.chkCurrent.AutoCheck = False
        Me.chkCurrent.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCurrent.Location = New System.Drawing.Point(238, 31)
        Me.chkCurrent.Name = "chkCurrent"
        Me.chkCurrent.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCurrent.Properties.Appearance.Options.UseBackColor = True
        Me.chkCurrent.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCurrent.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkCurrent.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCurrent.Properties.AutoHeight = False
        Me.chkCurrent.Properties.Caption = "Is Current"
        Me.chkCurrent.Size = New System.Drawing.Size(132, 19)
        Me.chkCurrent.TabIndex = 3
        Me.chkCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCurrent.UseVisualStyleBackColor = False
        '
        'frmAlternateAddress
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(382, 339)
        Me.Controls.Add(Me.chkCurrent)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkUseMonthDayRange)
        Me.Controls.Add(Me.chkDefault)
        Me.Controls.Add(Me.txtCountry)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtZip)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtState)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtAddress2)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtAddress1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtUnitNumber)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.chkSameAsUnit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAlternateAddress"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alternate Address"
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnitNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSameAsUnit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSameAsUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseMonthDayRange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseMonthDayRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStartDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStartDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEndDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEndDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboEndMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStartMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCurrent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCurrent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCountry As ControlsLib.DJTextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtZip As ControlsLib.DJTextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtState As ControlsLib.DJTextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txtCity As ControlsLib.DJTextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents txtAddress2 As ControlsLib.DJTextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents txtAddress1 As ControlsLib.DJTextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txtUnitNumber As ControlsLib.DJTextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents chkSameAsUnit As ControlsLib.TGCheckBox
    Friend WithEvents chkDefault As ControlsLib.TGCheckBox
    Friend WithEvents chkUseMonthDayRange As ControlsLib.TGCheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cboStartDay As ControlsLib.BMComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboEndDay As ControlsLib.BMComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents chkCurrent As ControlsLib.TGCheckBox
    Friend WithEvents cboEndMonth As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboStartMonth As DevExpress.XtraEditors.ComboBoxEdit
End Class
