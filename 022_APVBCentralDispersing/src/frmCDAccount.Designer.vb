<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCDAccount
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
    Friend components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCDAccount))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAccountNumber = New ControlsLib.DJTextBox()
        Me.txtAccountName = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnChangeStartingCheckNumber = New ControlsLib.DJButton()
        Me.txtStartingCheckNumber = New ControlsLib.DJTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnSelectBank = New ControlsLib.DJButton()
        Me.txtBankAccountNumber = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblBankInfo = New System.Windows.Forms.Label()
        Me.grpCheckOptions = New System.Windows.Forms.GroupBox()
        Me.chkBankAddress = New ControlsLib.TGCheckBox()
        Me.txtOtherAccountName = New ControlsLib.DJTextBox()
        Me.rUseOther = New System.Windows.Forms.RadioButton()
        Me.rUseName = New System.Windows.Forms.RadioButton()
        Me.chkShowAccountName = New ControlsLib.TGCheckBox()
        Me.chkFractional = New ControlsLib.TGCheckBox()
        Me.chkLocation = New ControlsLib.TGCheckBox()
        Me.lblAccountType = New System.Windows.Forms.Label()
        CType(Me.txtAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.btnChangeStartingCheckNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartingCheckNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSelectBank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCheckOptions.SuspendLayout()
        CType(Me.chkBankAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBankAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOtherAccountName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowAccountName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowAccountName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFractional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFractional.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Number:"
        '
        'txtAccountNumber
        '
        Me.txtAccountNumber.AcceptsReturn = False
        Me.txtAccountNumber.AutoCompleteCustomSource = Nothing
        Me.txtAccountNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAccountNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAccountNumber.Location = New System.Drawing.Point(69, 7)
        Me.txtAccountNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.PasswordChar = ""
        Me.txtAccountNumber.ShortCutsEnabled = False
        Me.txtAccountNumber.Size = New System.Drawing.Size(61, 20)
        Me.txtAccountNumber.TabIndex = 0
        Me.txtAccountNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAccountName
        '
        Me.txtAccountName.AcceptsReturn = False
        Me.txtAccountName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAccountName.AutoCompleteCustomSource = Nothing
        Me.txtAccountName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAccountName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAccountName.Location = New System.Drawing.Point(69, 33)
        Me.txtAccountName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAccountName.Name = "txtAccountName"
        Me.txtAccountName.PasswordChar = ""
        Me.txtAccountName.ShortCutsEnabled = False
        Me.txtAccountName.Size = New System.Drawing.Size(370, 20)
        Me.txtAccountName.TabIndex = 1
        Me.txtAccountName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Name:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(4, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Description:"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Location = New System.Drawing.Point(69, 89)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(370, 65)
        Me.txtDescription.TabIndex = 4
        Me.txtDescription.WordWrap = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(432, 2)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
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
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(365, 332)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = " Cancel"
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
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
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
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(285, 332)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(4, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Type:"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.btnChangeStartingCheckNumber)
        Me.GroupBox3.Controls.Add(Me.txtStartingCheckNumber)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.btnSelectBank)
        Me.GroupBox3.Controls.Add(Me.txtBankAccountNumber)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.lblBankInfo)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 168)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(248, 153)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Bank Information"
        '
        'btnChangeStartingCheckNumber
        '
        Me.btnChangeStartingCheckNumber.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChangeStartingCheckNumber.Appearance.Options.UseFont = True
        Me.btnChangeStartingCheckNumber.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeStartingCheckNumber.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangeStartingCheckNumber.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeStartingCheckNumber.ImageKey = ""
        Me.btnChangeStartingCheckNumber.Location = New System.Drawing.Point(181, 102)
        Me.btnChangeStartingCheckNumber.Name = "btnChangeStartingCheckNumber"
        Me.btnChangeStartingCheckNumber.Size = New System.Drawing.Size(52, 17)
        Me.btnChangeStartingCheckNumber.TabIndex = 12
        Me.btnChangeStartingCheckNumber.Text = "CHANGE"
        Me.btnChangeStartingCheckNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeStartingCheckNumber.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeStartingCheckNumber.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnChangeStartingCheckNumber.UseVisualStyleBackColor = False
        '
        'txtStartingCheckNumber
        '
        Me.txtStartingCheckNumber.AcceptsReturn = False
        Me.txtStartingCheckNumber.AutoCompleteCustomSource = Nothing
        Me.txtStartingCheckNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartingCheckNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStartingCheckNumber.Enabled = False
        Me.txtStartingCheckNumber.Location = New System.Drawing.Point(130, 100)
        Me.txtStartingCheckNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStartingCheckNumber.Name = "txtStartingCheckNumber"
        Me.txtStartingCheckNumber.PasswordChar = ""
        Me.txtStartingCheckNumber.ShortCutsEnabled = False
        Me.txtStartingCheckNumber.Size = New System.Drawing.Size(45, 20)
        Me.txtStartingCheckNumber.TabIndex = 11
        Me.txtStartingCheckNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(6, 103)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(121, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Starting Check Number:"
        '
        'btnSelectBank
        '
        Me.btnSelectBank.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectBank.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectBank.Appearance.Options.UseFont = True
        Me.btnSelectBank.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectBank.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectBank.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectBank.ImageKey = ""
        Me.btnSelectBank.Location = New System.Drawing.Point(198, 8)
        Me.btnSelectBank.Name = "btnSelectBank"
        Me.btnSelectBank.Size = New System.Drawing.Size(46, 17)
        Me.btnSelectBank.TabIndex = 9
        Me.btnSelectBank.Text = "SELECT"
        Me.btnSelectBank.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectBank.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectBank.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSelectBank.UseVisualStyleBackColor = False
        '
        'txtBankAccountNumber
        '
        Me.txtBankAccountNumber.AcceptsReturn = False
        Me.txtBankAccountNumber.AutoCompleteCustomSource = Nothing
        Me.txtBankAccountNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBankAccountNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBankAccountNumber.Location = New System.Drawing.Point(97, 74)
        Me.txtBankAccountNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBankAccountNumber.Name = "txtBankAccountNumber"
        Me.txtBankAccountNumber.PasswordChar = ""
        Me.txtBankAccountNumber.ShortCutsEnabled = False
        Me.txtBankAccountNumber.Size = New System.Drawing.Size(136, 20)
        Me.txtBankAccountNumber.TabIndex = 10
        Me.txtBankAccountNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(6, 77)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Account Number:"
        '
        'lblBankInfo
        '
        Me.lblBankInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblBankInfo.ForeColor = System.Drawing.Color.Blue
        Me.lblBankInfo.Location = New System.Drawing.Point(6, 16)
        Me.lblBankInfo.Name = "lblBankInfo"
        Me.lblBankInfo.Size = New System.Drawing.Size(227, 53)
        Me.lblBankInfo.TabIndex = 21
        Me.lblBankInfo.Text = "<None Selected>"
        '
        'grpCheckOptions
        '
        Me.grpCheckOptions.BackColor = System.Drawing.Color.Transparent
        Me.grpCheckOptions.Controls.Add(Me.chkBankAddress)
        Me.grpCheckOptions.Controls.Add(Me.txtOtherAccountName)
        Me.grpCheckOptions.Controls.Add(Me.rUseOther)
        Me.grpCheckOptions.Controls.Add(Me.rUseName)
        Me.grpCheckOptions.Controls.Add(Me.chkShowAccountName)
        Me.grpCheckOptions.Controls.Add(Me.chkFractional)
        Me.grpCheckOptions.Controls.Add(Me.chkLocation)
        Me.grpCheckOptions.Location = New System.Drawing.Point(266, 168)
        Me.grpCheckOptions.Name = "grpCheckOptions"
        Me.grpCheckOptions.Size = New System.Drawing.Size(178, 153)
        Me.grpCheckOptions.TabIndex = 84
        Me.grpCheckOptions.TabStop = False
        Me.grpCheckOptions.Text = "Check Options"
        '
        'chkBankAddress
        '
        Me.chkBankAddress.AutoCheck = False
        Me.chkBankAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBankAddress.Location = New System.Drawing.Point(6, 16)
        Me.chkBankAddress.Name = "chkBankAddress"
        Me.chkBankAddress.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBankAddress.Properties.Appearance.Options.UseBackColor = True
        Me.chkBankAddress.Properties.Caption = "Bank Address"
        Me.chkBankAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBankAddress.Size = New System.Drawing.Size(96, 19)
        Me.chkBankAddress.TabIndex = 0
        Me.chkBankAddress.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBankAddress.UseVisualStyleBackColor = False
        '
        'txtOtherAccountName
        '
        Me.txtOtherAccountName.AcceptsReturn = False
        Me.txtOtherAccountName.AutoCompleteCustomSource = Nothing
        Me.txtOtherAccountName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOtherAccountName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOtherAccountName.Enabled = False
        Me.txtOtherAccountName.Location = New System.Drawing.Point(44, 126)
        Me.txtOtherAccountName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOtherAccountName.Name = "txtOtherAccountName"
        Me.txtOtherAccountName.PasswordChar = ""
        Me.txtOtherAccountName.ShortCutsEnabled = False
        Me.txtOtherAccountName.Size = New System.Drawing.Size(128, 20)
        Me.txtOtherAccountName.TabIndex = 6
        Me.txtOtherAccountName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'rUseOther
        '
        Me.rUseOther.AutoSize = True
        Me.rUseOther.BackColor = System.Drawing.Color.Transparent
        Me.rUseOther.Location = New System.Drawing.Point(24, 107)
        Me.rUseOther.Name = "rUseOther"
        Me.rUseOther.Size = New System.Drawing.Size(57, 17)
        Me.rUseOther.TabIndex = 5
        Me.rUseOther.Text = "Other:"
        Me.rUseOther.UseVisualStyleBackColor = False
        '
        'rUseName
        '
        Me.rUseName.AutoSize = True
        Me.rUseName.BackColor = System.Drawing.Color.Transparent
        Me.rUseName.Checked = True
        Me.rUseName.Location = New System.Drawing.Point(24, 90)
        Me.rUseName.Name = "rUseName"
        Me.rUseName.Size = New System.Drawing.Size(152, 17)
        Me.rUseName.TabIndex = 4
        Me.rUseName.TabStop = True
        Me.rUseName.Text = "Use 'Name' (shown above)"
        Me.rUseName.UseVisualStyleBackColor = False
        '
        'chkShowAccountName
        '
        Me.chkShowAccountName.AutoCheck = False
        Me.chkShowAccountName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowAccountName.Location = New System.Drawing.Point(6, 73)
        Me.chkShowAccountName.Name = "chkShowAccountName"
        Me.chkShowAccountName.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowAccountName.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowAccountName.Properties.Caption = "Account Name"
        Me.chkShowAccountName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowAccountName.Size = New System.Drawing.Size(100, 19)
        Me.chkShowAccountName.TabIndex = 3
        Me.chkShowAccountName.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkShowAccountName.UseVisualStyleBackColor = False
        '
        'chkFractional
        '
        Me.chkFractional.AutoCheck = False
        Me.chkFractional.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFractional.EditValue = True
        Me.chkFractional.Location = New System.Drawing.Point(6, 54)
        Me.chkFractional.Name = "chkFractional"
        Me.chkFractional.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkFractional.Properties.Appearance.Options.UseBackColor = True
        Me.chkFractional.Properties.Caption = "Fractional Routing Symbol"
        Me.chkFractional.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkFractional.Size = New System.Drawing.Size(162, 19)
        Me.chkFractional.TabIndex = 2
        Me.chkFractional.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkFractional.UseVisualStyleBackColor = False
        '
        'chkLocation
        '
        Me.chkLocation.AutoCheck = False
        Me.chkLocation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLocation.Location = New System.Drawing.Point(6, 35)
        Me.chkLocation.Name = "chkLocation"
        Me.chkLocation.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLocation.Properties.Appearance.Options.UseBackColor = True
        Me.chkLocation.Properties.Caption = "Location/Branch ID"
        Me.chkLocation.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLocation.Size = New System.Drawing.Size(124, 19)
        Me.chkLocation.TabIndex = 1
        Me.chkLocation.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkLocation.UseVisualStyleBackColor = False
        '
        'lblAccountType
        '
        Me.lblAccountType.AutoSize = True
        Me.lblAccountType.BackColor = System.Drawing.Color.Transparent
        Me.lblAccountType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccountType.Location = New System.Drawing.Point(66, 62)
        Me.lblAccountType.Name = "lblAccountType"
        Me.lblAccountType.Size = New System.Drawing.Size(41, 15)
        Me.lblAccountType.TabIndex = 85
        Me.lblAccountType.Text = "Type:"
        '
        'frmCDAccount
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(445, 365)
        Me.Controls.Add(Me.grpCheckOptions)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txtAccountName)
        Me.Controls.Add(Me.txtAccountNumber)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblAccountType)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCDAccount"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Account Information"
        CType(Me.txtAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.btnChangeStartingCheckNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartingCheckNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSelectBank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCheckOptions.ResumeLayout(False)
        Me.grpCheckOptions.PerformLayout()
        CType(Me.chkBankAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBankAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOtherAccountName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowAccountName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowAccountName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFractional.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFractional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAccountNumber As ControlsLib.DJTextBox
    Friend WithEvents txtAccountName As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelectBank As ControlsLib.DJButton
    Friend WithEvents txtBankAccountNumber As ControlsLib.DJTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblBankInfo As System.Windows.Forms.Label
    Friend WithEvents txtStartingCheckNumber As ControlsLib.DJTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnChangeStartingCheckNumber As ControlsLib.DJButton
    Friend WithEvents grpCheckOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkFractional As ControlsLib.TGCheckBox
    Friend WithEvents chkLocation As ControlsLib.TGCheckBox
    Public WithEvents txtOtherAccountName As ControlsLib.DJTextBox
    Friend WithEvents rUseOther As System.Windows.Forms.RadioButton
    Public WithEvents rUseName As System.Windows.Forms.RadioButton
    Friend WithEvents chkShowAccountName As ControlsLib.TGCheckBox
    Friend WithEvents chkBankAddress As ControlsLib.TGCheckBox
    Friend WithEvents lblAccountType As System.Windows.Forms.Label
End Class
