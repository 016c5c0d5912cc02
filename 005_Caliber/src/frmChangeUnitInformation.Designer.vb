<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeUnitInformation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeUnitInformation))
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.ofdPictures = New System.Windows.Forms.OpenFileDialog()
        Me.txtLotNumber = New ControlsLib.DJTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlLoad = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUnitNumber = New ControlsLib.DJTextBox()
        Me.txtAddress1 = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAddress2 = New ControlsLib.DJTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCity = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtState = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtZip = New ControlsLib.DJTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCountry = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtParcelNumber = New ControlsLib.DJTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtParkingSpaces = New ControlsLib.DJTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtWorkingCapitalBalance = New ControlsLib.DJTextBox()
        Me.txtRequiredWorkingCapital = New ControlsLib.DJTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtBlock = New ControlsLib.DJTextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtFilingNumber = New ControlsLib.DJTextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.dpAnnexDate = New ControlsLib.BMDatePicker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkVacant = New ControlsLib.TGCheckBox()
        Me.lblVacancyChangeDate = New System.Windows.Forms.Label()
        Me.txtDriveOrder = New ControlsLib.DJTextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtDistrictNumber = New ControlsLib.DJTextBox()
        Me.chkActive = New ControlsLib.TGCheckBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkIsRental = New ControlsLib.TGCheckBox()
        Me.pbHelpDuplicate = New System.Windows.Forms.PictureBox()
        CType(Me.txtLotNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnitNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParcelNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParkingSpaces.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWorkingCapitalBalance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRequiredWorkingCapital.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBlock.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilingNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpAnnexDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpAnnexDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpAnnexDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.chkVacant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVacant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDriveOrder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDistrictNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsRental, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsRental.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpDuplicate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList2.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList2.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'ofd1
        '
        Me.ofd1.FileName = "OpenFileDialog1"
        '
        'ofdPictures
        '
        Me.ofdPictures.Filter = "Picture files (.bmp, .gif, .jpg)|*.bmp;*.gif;*.jpg"
        Me.ofdPictures.Multiselect = True
        Me.ofdPictures.Title = "Select Picture Files"
        '
        'txtLotNumber
        '
        Me.txtLotNumber.AcceptsReturn = False
        Me.txtLotNumber.AutoCompleteCustomSource = Nothing
        Me.txtLotNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLotNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLotNumber.Location = New System.Drawing.Point(85, 33)
        Me.txtLotNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLotNumber.Name = "txtLotNumber"
        Me.txtLotNumber.PasswordChar = ""
        Me.txtLotNumber.ShortCutsEnabled = False
        Me.txtLotNumber.Size = New System.Drawing.Size(59, 20)
        Me.txtLotNumber.TabIndex = 0
        Me.txtLotNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(11, 36)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Lot #:"
        '
        'pnlLoad
        '
        Me.pnlLoad.BackColor = System.Drawing.Color.Transparent
        Me.pnlLoad.Location = New System.Drawing.Point(231, 62)
        Me.pnlLoad.Name = "pnlLoad"
        Me.pnlLoad.Size = New System.Drawing.Size(262, 102)
        Me.pnlLoad.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(11, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Address 1:"
        '
        'txtUnitNumber
        '
        Me.txtUnitNumber.AcceptsReturn = False
        Me.txtUnitNumber.AutoCompleteCustomSource = Nothing
        Me.txtUnitNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUnitNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUnitNumber.Location = New System.Drawing.Point(374, 8)
        Me.txtUnitNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUnitNumber.Name = "txtUnitNumber"
        Me.txtUnitNumber.PasswordChar = ""
        Me.txtUnitNumber.ShortCutsEnabled = False
        Me.txtUnitNumber.Size = New System.Drawing.Size(76, 20)
        Me.txtUnitNumber.TabIndex = 1
        Me.txtUnitNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAddress1
        '
        Me.txtAddress1.AcceptsReturn = False
        Me.txtAddress1.AutoCompleteCustomSource = Nothing
        Me.txtAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress1.Location = New System.Drawing.Point(85, 8)
        Me.txtAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.PasswordChar = ""
        Me.txtAddress1.ShortCutsEnabled = False
        Me.txtAddress1.Size = New System.Drawing.Size(234, 20)
        Me.txtAddress1.TabIndex = 0
        Me.txtAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(332, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Unit #:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(11, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Address 2:"
        '
        'txtAddress2
        '
        Me.txtAddress2.AcceptsReturn = False
        Me.txtAddress2.AutoCompleteCustomSource = Nothing
        Me.txtAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress2.Location = New System.Drawing.Point(85, 35)
        Me.txtAddress2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.PasswordChar = ""
        Me.txtAddress2.ShortCutsEnabled = False
        Me.txtAddress2.Size = New System.Drawing.Size(234, 20)
        Me.txtAddress2.TabIndex = 2
        Me.txtAddress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(11, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "City:"
        '
        'txtCity
        '
        Me.txtCity.AcceptsReturn = False
        Me.txtCity.AutoCompleteCustomSource = Nothing
        Me.txtCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCity.Location = New System.Drawing.Point(85, 62)
        Me.txtCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCity.Name = "txtCity"
        Me.txtCity.PasswordChar = ""
        Me.txtCity.ShortCutsEnabled = False
        Me.txtCity.Size = New System.Drawing.Size(140, 20)
        Me.txtCity.TabIndex = 3
        Me.txtCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(11, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "State:"
        '
        'txtState
        '
        Me.txtState.AcceptsReturn = False
        Me.txtState.AutoCompleteCustomSource = Nothing
        Me.txtState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtState.Location = New System.Drawing.Point(85, 89)
        Me.txtState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtState.Name = "txtState"
        Me.txtState.PasswordChar = ""
        Me.txtState.ShortCutsEnabled = False
        Me.txtState.Size = New System.Drawing.Size(140, 20)
        Me.txtState.TabIndex = 4
        Me.txtState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(11, 119)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Zip Code:"
        '
        'txtZip
        '
        Me.txtZip.AcceptsReturn = False
        Me.txtZip.AutoCompleteCustomSource = Nothing
        Me.txtZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtZip.Location = New System.Drawing.Point(85, 116)
        Me.txtZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZip.Name = "txtZip"
        Me.txtZip.PasswordChar = ""
        Me.txtZip.ShortCutsEnabled = False
        Me.txtZip.Size = New System.Drawing.Size(76, 20)
        Me.txtZip.TabIndex = 5
        Me.txtZip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(11, 146)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Country:"
        '
        'txtCountry
        '
        Me.txtCountry.AcceptsReturn = False
        Me.txtCountry.AutoCompleteCustomSource = Nothing
        Me.txtCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCountry.Location = New System.Drawing.Point(85, 143)
        Me.txtCountry.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.PasswordChar = ""
        Me.txtCountry.ShortCutsEnabled = False
        Me.txtCountry.Size = New System.Drawing.Size(140, 20)
        Me.txtCountry.TabIndex = 6
        Me.txtCountry.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(11, 361)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Parcel #:"
        '
        'txtParcelNumber
        '
        Me.txtParcelNumber.AcceptsReturn = False
        Me.txtParcelNumber.AutoCompleteCustomSource = Nothing
        Me.txtParcelNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtParcelNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtParcelNumber.Location = New System.Drawing.Point(85, 358)
        Me.txtParcelNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtParcelNumber.Name = "txtParcelNumber"
        Me.txtParcelNumber.PasswordChar = ""
        Me.txtParcelNumber.ShortCutsEnabled = False
        Me.txtParcelNumber.Size = New System.Drawing.Size(134, 20)
        Me.txtParcelNumber.TabIndex = 6
        Me.txtParcelNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(150, 36)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(247, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "<-- This is the official County Recorder lot number"
        '
        'txtParkingSpaces
        '
        Me.txtParkingSpaces.AcceptsReturn = False
        Me.txtParkingSpaces.AutoCompleteCustomSource = Nothing
        Me.txtParkingSpaces.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtParkingSpaces.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtParkingSpaces.Location = New System.Drawing.Point(11, 429)
        Me.txtParkingSpaces.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtParkingSpaces.Name = "txtParkingSpaces"
        Me.txtParkingSpaces.PasswordChar = ""
        Me.txtParkingSpaces.ShortCutsEnabled = False
        Me.txtParkingSpaces.Size = New System.Drawing.Size(199, 20)
        Me.txtParkingSpaces.TabIndex = 7
        Me.txtParkingSpaces.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(11, 413)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(137, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Assigned Parking Space(s):"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.Color.DarkRed
        Me.Label10.Location = New System.Drawing.Point(15, 450)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(171, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Separate multiple with a semicolon"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(259, 386)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(126, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Working Capital Balance:"
        '
        'txtWorkingCapitalBalance
        '
        Me.txtWorkingCapitalBalance.AcceptsReturn = False
        Me.txtWorkingCapitalBalance.AutoCompleteCustomSource = Nothing
        Me.txtWorkingCapitalBalance.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWorkingCapitalBalance.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtWorkingCapitalBalance.Location = New System.Drawing.Point(409, 383)
        Me.txtWorkingCapitalBalance.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWorkingCapitalBalance.Name = "txtWorkingCapitalBalance"
        Me.txtWorkingCapitalBalance.PasswordChar = ""
        Me.txtWorkingCapitalBalance.ShortCutsEnabled = False
        Me.txtWorkingCapitalBalance.Size = New System.Drawing.Size(78, 20)
        Me.txtWorkingCapitalBalance.TabIndex = 9
        Me.txtWorkingCapitalBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtRequiredWorkingCapital
        '
        Me.txtRequiredWorkingCapital.AcceptsReturn = False
        Me.txtRequiredWorkingCapital.AutoCompleteCustomSource = Nothing
        Me.txtRequiredWorkingCapital.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRequiredWorkingCapital.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRequiredWorkingCapital.Location = New System.Drawing.Point(409, 358)
        Me.txtRequiredWorkingCapital.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRequiredWorkingCapital.Name = "txtRequiredWorkingCapital"
        Me.txtRequiredWorkingCapital.PasswordChar = ""
        Me.txtRequiredWorkingCapital.ShortCutsEnabled = False
        Me.txtRequiredWorkingCapital.Size = New System.Drawing.Size(78, 20)
        Me.txtRequiredWorkingCapital.TabIndex = 8
        Me.txtRequiredWorkingCapital.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(259, 361)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(132, 13)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Required Working Capital:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(150, 62)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(278, 13)
        Me.Label15.TabIndex = 102
        Me.Label15.Text = "<-- This is the official County Recorder block designation"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(11, 62)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(35, 13)
        Me.Label16.TabIndex = 101
        Me.Label16.Text = "Block:"
        '
        'txtBlock
        '
        Me.txtBlock.AcceptsReturn = False
        Me.txtBlock.AutoCompleteCustomSource = Nothing
        Me.txtBlock.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBlock.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBlock.Location = New System.Drawing.Point(85, 59)
        Me.txtBlock.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBlock.Name = "txtBlock"
        Me.txtBlock.PasswordChar = ""
        Me.txtBlock.ShortCutsEnabled = False
        Me.txtBlock.Size = New System.Drawing.Size(59, 20)
        Me.txtBlock.TabIndex = 1
        Me.txtBlock.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(208, 88)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(257, 13)
        Me.Label17.TabIndex = 105
        Me.Label17.Text = "<-- This is the official County Recorder filing number"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(11, 88)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(46, 13)
        Me.Label18.TabIndex = 104
        Me.Label18.Text = "Filing #:"
        '
        'txtFilingNumber
        '
        Me.txtFilingNumber.AcceptsReturn = False
        Me.txtFilingNumber.AutoCompleteCustomSource = Nothing
        Me.txtFilingNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFilingNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFilingNumber.Location = New System.Drawing.Point(85, 85)
        Me.txtFilingNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFilingNumber.Name = "txtFilingNumber"
        Me.txtFilingNumber.PasswordChar = ""
        Me.txtFilingNumber.ShortCutsEnabled = False
        Me.txtFilingNumber.Size = New System.Drawing.Size(118, 20)
        Me.txtFilingNumber.TabIndex = 2
        Me.txtFilingNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(11, 140)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(68, 13)
        Me.Label19.TabIndex = 106
        Me.Label19.Text = "Annex Date:"
        '
        'dpAnnexDate
        '
        Me.dpAnnexDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpAnnexDate.Checked = False
        Me.dpAnnexDate.CustomFormat = "d"
        Me.dpAnnexDate.DisplayWhenDisabled = False
        Me.dpAnnexDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpAnnexDate.Format = Nothing
        Me.dpAnnexDate.Location = New System.Drawing.Point(85, 137)
        Me.dpAnnexDate.Name = "dpAnnexDate"
        Me.dpAnnexDate.OverrideParentEnabledCheck = False
        Me.dpAnnexDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, True, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", Nothing, Nothing, True)})
        Me.dpAnnexDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dpAnnexDate.Properties.NullText = " "
        Me.dpAnnexDate.ShowCheckBox = True
        Me.dpAnnexDate.Size = New System.Drawing.Size(117, 20)
        Me.dpAnnexDate.TabIndex = 3
        Me.dpAnnexDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pnlLoad)
        Me.Panel1.Controls.Add(Me.txtCountry)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtZip)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtState)
        Me.Panel1.Controls.Add(Me.txtUnitNumber)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtAddress1)
        Me.Panel1.Controls.Add(Me.txtCity)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtAddress2)
        Me.Panel1.Location = New System.Drawing.Point(0, 170)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(498, 171)
        Me.Panel1.TabIndex = 5
        '
        'chkVacant
        '
        Me.chkVacant.AutoCheck = False
        Me.chkVacant.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVacant.Location = New System.Drawing.Point(227, 139)
        Me.chkVacant.Name = "chkVacant"
        Me.chkVacant.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkVacant.Properties.Appearance.Options.UseBackColor = True
        Me.chkVacant.Properties.Appearance.Options.UseTextOptions = True
        Me.chkVacant.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkVacant.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkVacant.Properties.AutoHeight = False
        Me.chkVacant.Properties.Caption = "Vacant/Builder-Owned"
        Me.chkVacant.Size = New System.Drawing.Size(144, 17)
        Me.chkVacant.TabIndex = 4
        Me.chkVacant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVacant.UseVisualStyleBackColor = False
        '
        'lblVacancyChangeDate
        '
        Me.lblVacancyChangeDate.AutoSize = True
        Me.lblVacancyChangeDate.BackColor = System.Drawing.Color.Transparent
        Me.lblVacancyChangeDate.Location = New System.Drawing.Point(371, 140)
        Me.lblVacancyChangeDate.Name = "lblVacancyChangeDate"
        Me.lblVacancyChangeDate.Size = New System.Drawing.Size(0, 13)
        Me.lblVacancyChangeDate.TabIndex = 110
        '
        'txtDriveOrder
        '
        Me.txtDriveOrder.AcceptsReturn = False
        Me.txtDriveOrder.AutoCompleteCustomSource = Nothing
        Me.txtDriveOrder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDriveOrder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDriveOrder.Location = New System.Drawing.Point(85, 383)
        Me.txtDriveOrder.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDriveOrder.Name = "txtDriveOrder"
        Me.txtDriveOrder.PasswordChar = ""
        Me.txtDriveOrder.ShortCutsEnabled = False
        Me.txtDriveOrder.Size = New System.Drawing.Size(52, 20)
        Me.txtDriveOrder.TabIndex = 111
        Me.txtDriveOrder.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(11, 386)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(67, 13)
        Me.Label20.TabIndex = 112
        Me.Label20.Text = "Drive Order:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(11, 114)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(55, 13)
        Me.Label21.TabIndex = 114
        Me.Label21.Text = "District #:"
        '
        'txtDistrictNumber
        '
        Me.txtDistrictNumber.AcceptsReturn = False
        Me.txtDistrictNumber.AutoCompleteCustomSource = Nothing
        Me.txtDistrictNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDistrictNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDistrictNumber.Location = New System.Drawing.Point(85, 111)
        Me.txtDistrictNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDistrictNumber.Name = "txtDistrictNumber"
        Me.txtDistrictNumber.PasswordChar = ""
        Me.txtDistrictNumber.ShortCutsEnabled = False
        Me.txtDistrictNumber.Size = New System.Drawing.Size(118, 20)
        Me.txtDistrictNumber.TabIndex = 113
        Me.txtDistrictNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'chkActive
        '
        Me.chkActive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.Location = New System.Drawing.Point(434, 11)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkActive.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkActive.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkActive.Properties.AutoHeight = False
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Size = New System.Drawing.Size(56, 17)
        Me.chkActive.TabIndex = 115
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList2
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(333, 463)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 10
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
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
        Me.btnCancel.ImageList = Me.ImageList2
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(413, 463)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkIsRental
        '
        Me.chkIsRental.AutoCheck = False
        Me.chkIsRental.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIsRental.Location = New System.Drawing.Point(11, 473)
        Me.chkIsRental.Name = "chkIsRental"
        Me.chkIsRental.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIsRental.Properties.Appearance.Options.UseBackColor = True
        Me.chkIsRental.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIsRental.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkIsRental.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIsRental.Properties.AutoHeight = False
        Me.chkIsRental.Properties.Caption = "This unit is a rental unit"
        Me.chkIsRental.Size = New System.Drawing.Size(147, 17)
        Me.chkIsRental.TabIndex = 116
        Me.chkIsRental.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIsRental.UseVisualStyleBackColor = False
        '
        'pbHelpDuplicate
        '
        Me.pbHelpDuplicate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbHelpDuplicate.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpDuplicate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpDuplicate.Image = CType(resources.GetObject("pbHelpDuplicate.Image"), System.Drawing.Image)
        Me.pbHelpDuplicate.Location = New System.Drawing.Point(158, 473)
        Me.pbHelpDuplicate.Name = "pbHelpDuplicate"
        Me.pbHelpDuplicate.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpDuplicate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpDuplicate.TabIndex = 117
        Me.pbHelpDuplicate.TabStop = False
        Me.pbHelpDuplicate.Tag = "12"
        '
        'frmChangeUnitInformation
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(499, 502)
        Me.Controls.Add(Me.pbHelpDuplicate)
        Me.Controls.Add(Me.chkIsRental)
        Me.Controls.Add(Me.chkActive)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtDistrictNumber)
        Me.Controls.Add(Me.txtDriveOrder)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.lblVacancyChangeDate)
        Me.Controls.Add(Me.chkVacant)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dpAnnexDate)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtFilingNumber)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtBlock)
        Me.Controls.Add(Me.txtRequiredWorkingCapital)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtWorkingCapitalBalance)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtParkingSpaces)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtParcelNumber)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtLotNumber)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChangeUnitInformation"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Unit Info"
        CType(Me.txtLotNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnitNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParcelNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParkingSpaces.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWorkingCapitalBalance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRequiredWorkingCapital.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBlock.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilingNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpAnnexDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpAnnexDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpAnnexDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.chkVacant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVacant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDriveOrder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDistrictNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsRental.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsRental, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpDuplicate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofdPictures As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents txtLotNumber As ControlsLib.DJTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pnlLoad As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUnitNumber As ControlsLib.DJTextBox
    Friend WithEvents txtAddress1 As ControlsLib.DJTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAddress2 As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCity As ControlsLib.DJTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtState As ControlsLib.DJTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtZip As ControlsLib.DJTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCountry As ControlsLib.DJTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtParcelNumber As ControlsLib.DJTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtParkingSpaces As ControlsLib.DJTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtWorkingCapitalBalance As ControlsLib.DJTextBox
    Friend WithEvents txtRequiredWorkingCapital As ControlsLib.DJTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtBlock As ControlsLib.DJTextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtFilingNumber As ControlsLib.DJTextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents dpAnnexDate As ControlsLib.BMDatePicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkVacant As ControlsLib.TGCheckBox
    Friend WithEvents lblVacancyChangeDate As System.Windows.Forms.Label
    Friend WithEvents txtDriveOrder As ControlsLib.DJTextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtDistrictNumber As ControlsLib.DJTextBox
    Friend WithEvents chkActive As ControlsLib.TGCheckBox
    Friend WithEvents chkIsRental As ControlsLib.TGCheckBox
    Friend WithEvents pbHelpDuplicate As PictureBox
End Class
