<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccount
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccount))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtAccountNumber = New ControlsLib.DJTextBox
        Me.txtAccountName = New ControlsLib.DJTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkSubAccount = New ControlsLib.TGCheckBox
        Me.cboSubAccounts = New ControlsLib.BMComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox
        Me.btnCancel = New ControlsLib.DJButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton
        Me.cboCategories = New ControlsLib.BMComboBox
        Me.cboAccountTypes = New ControlsLib.BMComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.pbACHCompanyID = New System.Windows.Forms.PictureBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtACHCompanyID = New ControlsLib.DJTextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtRequireSave = New System.Windows.Forms.Label
        Me.txtNextCheckNumber = New ControlsLib.DJTextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtCheckNumSeries = New ControlsLib.DJTextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnClearBank = New ControlsLib.DJButton
        Me.chkACHPaymentAccount = New ControlsLib.TGCheckBox
        Me.btnChangeStartingCheckNumber = New ControlsLib.DJButton
        Me.txtStartingCheckNumber = New ControlsLib.DJTextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnSelectBank = New ControlsLib.DJButton
        Me.txtBankAccountNumber = New ControlsLib.DJTextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblBankInfo = New System.Windows.Forms.Label
        Me.llDelType = New ControlsLib.DJLinkLabel
        Me.llEdit = New ControlsLib.DJLinkLabel
        Me.grpCheckOptions = New System.Windows.Forms.GroupBox
        Me.pbHelpDuplicate = New System.Windows.Forms.PictureBox
        Me.txtThresholdAmount = New ControlsLib.DJTextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.chkOverrideDigitalSignature = New ControlsLib.TGCheckBox
        Me.chkBankAddress = New ControlsLib.TGCheckBox
        Me.txtOtherAccountName = New ControlsLib.DJTextBox
        Me.rUseOther = New System.Windows.Forms.RadioButton
        Me.rUseName = New System.Windows.Forms.RadioButton
        Me.chkShowAccountName = New ControlsLib.TGCheckBox
        Me.chkFractional = New ControlsLib.TGCheckBox
        Me.chkLocation = New ControlsLib.TGCheckBox
        Me.chkActive = New ControlsLib.TGCheckBox
        Me.chkReserveAccount = New ControlsLib.TGCheckBox
        Me.chkTransferToReserves = New ControlsLib.TGCheckBox
        Me.lblAccountID = New System.Windows.Forms.Label
        Me.btnSaveNew = New ControlsLib.DJButton
        Me.lblSepLineOne = New System.Windows.Forms.Label
        Me.lblSepLineTwo = New System.Windows.Forms.Label
        CType(Me.txtAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSubAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSubAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccountTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccountTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.pbACHCompanyID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtACHCompanyID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNextCheckNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheckNumSeries.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClearBank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACHPaymentAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACHPaymentAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnChangeStartingCheckNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartingCheckNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSelectBank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCheckOptions.SuspendLayout()
        CType(Me.pbHelpDuplicate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtThresholdAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverrideDigitalSignature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverrideDigitalSignature.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBankAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBankAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOtherAccountName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowAccountName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowAccountName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFractional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFractional.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReserveAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReserveAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTransferToReserves, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTransferToReserves.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSaveNew, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.txtAccountName.Size = New System.Drawing.Size(504, 20)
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(179, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Category:"
        '
        'chkSubAccount
        '
        Me.chkSubAccount.AutoCheck = False
        Me.chkSubAccount.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSubAccount.Location = New System.Drawing.Point(7, 230)
        Me.chkSubAccount.Name = "chkSubAccount"
        Me.chkSubAccount.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSubAccount.Properties.Appearance.Options.UseBackColor = True
        Me.chkSubAccount.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSubAccount.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSubAccount.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSubAccount.Properties.AutoHeight = False
        Me.chkSubAccount.Properties.Caption = "Subaccount of:"
        Me.chkSubAccount.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSubAccount.Size = New System.Drawing.Size(104, 19)
        Me.chkSubAccount.TabIndex = 7
        Me.chkSubAccount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSubAccount.UseVisualStyleBackColor = False
        '
        'cboSubAccounts
        '
        Me.cboSubAccounts.AutoCompleteCustomSource = resources.GetObject("cboSubAccounts.AutoCompleteCustomSource")
        Me.cboSubAccounts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSubAccounts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSubAccounts.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSubAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSubAccounts.DropDownWidth = 0
        Me.cboSubAccounts.DroppedDown = False
        Me.cboSubAccounts.Enabled = False
        Me.cboSubAccounts.FormattingEnabled = False
        Me.cboSubAccounts.Location = New System.Drawing.Point(108, 228)
        Me.cboSubAccounts.MaxDropDownItems = 7
        Me.cboSubAccounts.Name = "cboSubAccounts"
        Me.cboSubAccounts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSubAccounts.Size = New System.Drawing.Size(407, 20)
        Me.cboSubAccounts.Sorted = False
        Me.cboSubAccounts.TabIndex = 8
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
        Me.txtDescription.Size = New System.Drawing.Size(504, 65)
        Me.txtDescription.TabIndex = 4
        Me.txtDescription.WordWrap = False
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
        Me.btnCancel.Location = New System.Drawing.Point(499, 519)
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
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(419, 519)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'cboCategories
        '
        Me.cboCategories.AutoCompleteCustomSource = resources.GetObject("cboCategories.AutoCompleteCustomSource")
        Me.cboCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategories.DropDownWidth = 0
        Me.cboCategories.DroppedDown = False
        Me.cboCategories.FormattingEnabled = False
        Me.cboCategories.Location = New System.Drawing.Point(236, 59)
        Me.cboCategories.MaxDropDownItems = 7
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCategories.Size = New System.Drawing.Size(160, 20)
        Me.cboCategories.Sorted = False
        Me.cboCategories.TabIndex = 3
        '
        'cboAccountTypes
        '
        Me.cboAccountTypes.AutoCompleteCustomSource = resources.GetObject("cboAccountTypes.AutoCompleteCustomSource")
        Me.cboAccountTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAccountTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboAccountTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAccountTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAccountTypes.DropDownWidth = 0
        Me.cboAccountTypes.DroppedDown = False
        Me.cboAccountTypes.FormattingEnabled = False
        Me.cboAccountTypes.Location = New System.Drawing.Point(69, 59)
        Me.cboAccountTypes.MaxDropDownItems = 7
        Me.cboAccountTypes.Name = "cboAccountTypes"
        Me.cboAccountTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAccountTypes.Size = New System.Drawing.Size(105, 20)
        Me.cboAccountTypes.Sorted = False
        Me.cboAccountTypes.TabIndex = 2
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
        Me.GroupBox3.Controls.Add(Me.pbACHCompanyID)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txtACHCompanyID)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.txtRequireSave)
        Me.GroupBox3.Controls.Add(Me.txtNextCheckNumber)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txtCheckNumSeries)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.btnClearBank)
        Me.GroupBox3.Controls.Add(Me.chkACHPaymentAccount)
        Me.GroupBox3.Controls.Add(Me.btnChangeStartingCheckNumber)
        Me.GroupBox3.Controls.Add(Me.txtStartingCheckNumber)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.btnSelectBank)
        Me.GroupBox3.Controls.Add(Me.txtBankAccountNumber)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.lblBankInfo)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 267)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(293, 265)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Bank Information"
        '
        'pbACHCompanyID
        '
        Me.pbACHCompanyID.BackColor = System.Drawing.Color.Transparent
        Me.pbACHCompanyID.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbACHCompanyID.Image = CType(resources.GetObject("pbACHCompanyID.Image"), System.Drawing.Image)
        Me.pbACHCompanyID.Location = New System.Drawing.Point(243, 242)
        Me.pbACHCompanyID.Name = "pbACHCompanyID"
        Me.pbACHCompanyID.Size = New System.Drawing.Size(16, 16)
        Me.pbACHCompanyID.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbACHCompanyID.TabIndex = 38
        Me.pbACHCompanyID.TabStop = False
        Me.pbACHCompanyID.Tag = "12"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 224)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(249, 13)
        Me.Label12.TabIndex = 32
        Me.Label12.Text = "[The ACH Company ID Field is not commonly used]"
        '
        'txtACHCompanyID
        '
        Me.txtACHCompanyID.AcceptsReturn = False
        Me.txtACHCompanyID.AutoCompleteCustomSource = Nothing
        Me.txtACHCompanyID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtACHCompanyID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtACHCompanyID.Location = New System.Drawing.Point(104, 240)
        Me.txtACHCompanyID.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtACHCompanyID.Name = "txtACHCompanyID"
        Me.txtACHCompanyID.PasswordChar = ""
        Me.txtACHCompanyID.ShortCutsEnabled = False
        Me.txtACHCompanyID.Size = New System.Drawing.Size(136, 20)
        Me.txtACHCompanyID.TabIndex = 31
        Me.txtACHCompanyID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 243)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "ACH Company ID:"
        '
        'txtRequireSave
        '
        Me.txtRequireSave.AutoSize = True
        Me.txtRequireSave.Location = New System.Drawing.Point(26, 203)
        Me.txtRequireSave.Name = "txtRequireSave"
        Me.txtRequireSave.Size = New System.Drawing.Size(112, 13)
        Me.txtRequireSave.TabIndex = 29
        Me.txtRequireSave.Text = "***Requires Save***"
        Me.txtRequireSave.Visible = False
        '
        'txtNextCheckNumber
        '
        Me.txtNextCheckNumber.AcceptsReturn = False
        Me.txtNextCheckNumber.AutoCompleteCustomSource = Nothing
        Me.txtNextCheckNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNextCheckNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtNextCheckNumber.Enabled = False
        Me.txtNextCheckNumber.Location = New System.Drawing.Point(132, 179)
        Me.txtNextCheckNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNextCheckNumber.Name = "txtNextCheckNumber"
        Me.txtNextCheckNumber.PasswordChar = ""
        Me.txtNextCheckNumber.Properties.ReadOnly = True
        Me.txtNextCheckNumber.ShortCutsEnabled = False
        Me.txtNextCheckNumber.Size = New System.Drawing.Size(45, 20)
        Me.txtNextCheckNumber.TabIndex = 27
        Me.txtNextCheckNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 182)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(106, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Next Check Number:"
        '
        'txtCheckNumSeries
        '
        Me.txtCheckNumSeries.AcceptsReturn = False
        Me.txtCheckNumSeries.AutoCompleteCustomSource = Nothing
        Me.txtCheckNumSeries.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCheckNumSeries.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCheckNumSeries.Enabled = False
        Me.txtCheckNumSeries.Location = New System.Drawing.Point(132, 154)
        Me.txtCheckNumSeries.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCheckNumSeries.Name = "txtCheckNumSeries"
        Me.txtCheckNumSeries.PasswordChar = ""
        Me.txtCheckNumSeries.Properties.ReadOnly = True
        Me.txtCheckNumSeries.ShortCutsEnabled = False
        Me.txtCheckNumSeries.Size = New System.Drawing.Size(45, 20)
        Me.txtCheckNumSeries.TabIndex = 25
        Me.txtCheckNumSeries.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 157)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 13)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "Check Number Series:"
        '
        'btnClearBank
        '
        Me.btnClearBank.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearBank.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearBank.Appearance.Options.UseFont = True
        Me.btnClearBank.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearBank.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearBank.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearBank.ImageKey = ""
        Me.btnClearBank.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClearBank.Location = New System.Drawing.Point(243, 29)
        Me.btnClearBank.Name = "btnClearBank"
        Me.btnClearBank.Size = New System.Drawing.Size(46, 17)
        Me.btnClearBank.TabIndex = 24
        Me.btnClearBank.Text = "CLEAR"
        Me.btnClearBank.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearBank.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearBank.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnClearBank.UseVisualStyleBackColor = False
        '
        'chkACHPaymentAccount
        '
        Me.chkACHPaymentAccount.AutoCheck = False
        Me.chkACHPaymentAccount.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACHPaymentAccount.Location = New System.Drawing.Point(9, 77)
        Me.chkACHPaymentAccount.Name = "chkACHPaymentAccount"
        Me.chkACHPaymentAccount.Properties.Appearance.Options.UseTextOptions = True
        Me.chkACHPaymentAccount.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACHPaymentAccount.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkACHPaymentAccount.Properties.AutoHeight = False
        Me.chkACHPaymentAccount.Properties.Caption = "Primary Bank Link"
        Me.chkACHPaymentAccount.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACHPaymentAccount.Size = New System.Drawing.Size(116, 19)
        Me.chkACHPaymentAccount.TabIndex = 23
        Me.chkACHPaymentAccount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACHPaymentAccount.UseVisualStyleBackColor = False
        '
        'btnChangeStartingCheckNumber
        '
        Me.btnChangeStartingCheckNumber.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChangeStartingCheckNumber.Appearance.Options.UseFont = True
        Me.btnChangeStartingCheckNumber.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeStartingCheckNumber.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangeStartingCheckNumber.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeStartingCheckNumber.ImageKey = ""
        Me.btnChangeStartingCheckNumber.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnChangeStartingCheckNumber.Location = New System.Drawing.Point(181, 132)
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
        Me.txtStartingCheckNumber.Location = New System.Drawing.Point(132, 130)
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
        Me.Label7.Location = New System.Drawing.Point(6, 133)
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
        Me.btnSelectBank.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSelectBank.Location = New System.Drawing.Point(243, 8)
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
        Me.txtBankAccountNumber.Location = New System.Drawing.Point(104, 104)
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
        Me.Label6.Location = New System.Drawing.Point(6, 107)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Account Number:"
        '
        'lblBankInfo
        '
        Me.lblBankInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblBankInfo.Location = New System.Drawing.Point(6, 16)
        Me.lblBankInfo.Name = "lblBankInfo"
        Me.lblBankInfo.Size = New System.Drawing.Size(227, 53)
        Me.lblBankInfo.TabIndex = 21
        Me.lblBankInfo.Text = "<None Selected>"
        '
        'llDelType
        '
        Me.llDelType.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llDelType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llDelType.Appearance.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llDelType.Appearance.Options.UseFont = True
        Me.llDelType.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llDelType.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.llDelType.LinkColor = System.Drawing.Color.Empty
        Me.llDelType.Location = New System.Drawing.Point(514, 63)
        Me.llDelType.Name = "llDelType"
        Me.llDelType.Size = New System.Drawing.Size(18, 12)
        Me.llDelType.TabIndex = 82
        Me.llDelType.TabStop = True
        Me.llDelType.Text = "DEL"
        Me.llDelType.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llEdit
        '
        Me.llEdit.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llEdit.Appearance.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llEdit.Appearance.Options.UseFont = True
        Me.llEdit.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llEdit.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.llEdit.LinkColor = System.Drawing.Color.Empty
        Me.llEdit.Location = New System.Drawing.Point(545, 63)
        Me.llEdit.Name = "llEdit"
        Me.llEdit.Size = New System.Drawing.Size(21, 12)
        Me.llEdit.TabIndex = 83
        Me.llEdit.TabStop = True
        Me.llEdit.Text = "EDIT"
        Me.llEdit.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'grpCheckOptions
        '
        Me.grpCheckOptions.BackColor = System.Drawing.Color.Transparent
        Me.grpCheckOptions.Controls.Add(Me.pbHelpDuplicate)
        Me.grpCheckOptions.Controls.Add(Me.txtThresholdAmount)
        Me.grpCheckOptions.Controls.Add(Me.Label11)
        Me.grpCheckOptions.Controls.Add(Me.chkOverrideDigitalSignature)
        Me.grpCheckOptions.Controls.Add(Me.chkBankAddress)
        Me.grpCheckOptions.Controls.Add(Me.txtOtherAccountName)
        Me.grpCheckOptions.Controls.Add(Me.rUseOther)
        Me.grpCheckOptions.Controls.Add(Me.rUseName)
        Me.grpCheckOptions.Controls.Add(Me.chkShowAccountName)
        Me.grpCheckOptions.Controls.Add(Me.chkFractional)
        Me.grpCheckOptions.Controls.Add(Me.chkLocation)
        Me.grpCheckOptions.Location = New System.Drawing.Point(314, 267)
        Me.grpCheckOptions.Name = "grpCheckOptions"
        Me.grpCheckOptions.Size = New System.Drawing.Size(195, 199)
        Me.grpCheckOptions.TabIndex = 84
        Me.grpCheckOptions.TabStop = False
        Me.grpCheckOptions.Text = "Check Options"
        '
        'pbHelpDuplicate
        '
        Me.pbHelpDuplicate.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpDuplicate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpDuplicate.Image = CType(resources.GetObject("pbHelpDuplicate.Image"), System.Drawing.Image)
        Me.pbHelpDuplicate.Location = New System.Drawing.Point(154, 172)
        Me.pbHelpDuplicate.Name = "pbHelpDuplicate"
        Me.pbHelpDuplicate.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpDuplicate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpDuplicate.TabIndex = 37
        Me.pbHelpDuplicate.TabStop = False
        Me.pbHelpDuplicate.Tag = "12"
        Me.pbHelpDuplicate.Visible = False
        '
        'txtThresholdAmount
        '
        Me.txtThresholdAmount.AcceptsReturn = False
        Me.txtThresholdAmount.AutoCompleteCustomSource = Nothing
        Me.txtThresholdAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtThresholdAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtThresholdAmount.Enabled = False
        Me.txtThresholdAmount.Location = New System.Drawing.Point(97, 170)
        Me.txtThresholdAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtThresholdAmount.Name = "txtThresholdAmount"
        Me.txtThresholdAmount.PasswordChar = ""
        Me.txtThresholdAmount.ShortCutsEnabled = False
        Me.txtThresholdAmount.Size = New System.Drawing.Size(53, 20)
        Me.txtThresholdAmount.TabIndex = 9
        Me.txtThresholdAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(30, 173)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 13)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Threshold $"
        '
        'chkOverrideDigitalSignature
        '
        Me.chkOverrideDigitalSignature.AutoCheck = False
        Me.chkOverrideDigitalSignature.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOverrideDigitalSignature.Location = New System.Drawing.Point(6, 153)
        Me.chkOverrideDigitalSignature.Name = "chkOverrideDigitalSignature"
        Me.chkOverrideDigitalSignature.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOverrideDigitalSignature.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOverrideDigitalSignature.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOverrideDigitalSignature.Properties.AutoHeight = False
        Me.chkOverrideDigitalSignature.Properties.Caption = "Override Digital Signature"
        Me.chkOverrideDigitalSignature.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOverrideDigitalSignature.Size = New System.Drawing.Size(160, 19)
        Me.chkOverrideDigitalSignature.TabIndex = 7
        Me.chkOverrideDigitalSignature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOverrideDigitalSignature.UseVisualStyleBackColor = False
        '
        'chkBankAddress
        '
        Me.chkBankAddress.AutoCheck = False
        Me.chkBankAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBankAddress.Location = New System.Drawing.Point(6, 16)
        Me.chkBankAddress.Name = "chkBankAddress"
        Me.chkBankAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBankAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBankAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkBankAddress.Properties.AutoHeight = False
        Me.chkBankAddress.Properties.Caption = "Bank Address"
        Me.chkBankAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBankAddress.Size = New System.Drawing.Size(96, 19)
        Me.chkBankAddress.TabIndex = 0
        Me.chkBankAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBankAddress.UseVisualStyleBackColor = False
        '
        'txtOtherAccountName
        '
        Me.txtOtherAccountName.AcceptsReturn = False
        Me.txtOtherAccountName.AutoCompleteCustomSource = Nothing
        Me.txtOtherAccountName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOtherAccountName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOtherAccountName.Enabled = False
        Me.txtOtherAccountName.Location = New System.Drawing.Point(40, 126)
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
        Me.rUseOther.Location = New System.Drawing.Point(20, 107)
        Me.rUseOther.Name = "rUseOther"
        Me.rUseOther.Size = New System.Drawing.Size(57, 17)
        Me.rUseOther.TabIndex = 5
        Me.rUseOther.Text = "Other:"
        Me.rUseOther.UseVisualStyleBackColor = False
        '
        'rUseName
        '
        Me.rUseName.AutoSize = True
        Me.rUseName.Checked = True
        Me.rUseName.Location = New System.Drawing.Point(20, 90)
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
        Me.chkShowAccountName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowAccountName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowAccountName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowAccountName.Properties.AutoHeight = False
        Me.chkShowAccountName.Properties.Caption = "Account Name"
        Me.chkShowAccountName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowAccountName.Size = New System.Drawing.Size(100, 19)
        Me.chkShowAccountName.TabIndex = 3
        Me.chkShowAccountName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowAccountName.UseVisualStyleBackColor = False
        '
        'chkFractional
        '
        Me.chkFractional.AutoCheck = False
        Me.chkFractional.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFractional.EditValue = True
        Me.chkFractional.Location = New System.Drawing.Point(6, 54)
        Me.chkFractional.Name = "chkFractional"
        Me.chkFractional.Properties.Appearance.Options.UseTextOptions = True
        Me.chkFractional.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkFractional.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkFractional.Properties.AutoHeight = False
        Me.chkFractional.Properties.Caption = "Fractional Routing Symbol"
        Me.chkFractional.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkFractional.Size = New System.Drawing.Size(162, 19)
        Me.chkFractional.TabIndex = 2
        Me.chkFractional.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFractional.UseVisualStyleBackColor = False
        '
        'chkLocation
        '
        Me.chkLocation.AutoCheck = False
        Me.chkLocation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLocation.Location = New System.Drawing.Point(6, 35)
        Me.chkLocation.Name = "chkLocation"
        Me.chkLocation.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLocation.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLocation.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkLocation.Properties.AutoHeight = False
        Me.chkLocation.Properties.Caption = "Location/Branch ID"
        Me.chkLocation.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLocation.Size = New System.Drawing.Size(124, 19)
        Me.chkLocation.TabIndex = 1
        Me.chkLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLocation.UseVisualStyleBackColor = False
        '
        'chkActive
        '
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.Location = New System.Drawing.Point(381, 9)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkActive.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkActive.Properties.AutoHeight = False
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Size = New System.Drawing.Size(56, 19)
        Me.chkActive.TabIndex = 85
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'chkReserveAccount
        '
        Me.chkReserveAccount.AutoCheck = False
        Me.chkReserveAccount.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReserveAccount.Location = New System.Drawing.Point(7, 165)
        Me.chkReserveAccount.Name = "chkReserveAccount"
        Me.chkReserveAccount.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkReserveAccount.Properties.Appearance.Options.UseBackColor = True
        Me.chkReserveAccount.Properties.Appearance.Options.UseTextOptions = True
        Me.chkReserveAccount.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReserveAccount.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkReserveAccount.Properties.AutoHeight = False
        Me.chkReserveAccount.Properties.Caption = "Reserve account for resale documentation purposes"
        Me.chkReserveAccount.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReserveAccount.Size = New System.Drawing.Size(293, 19)
        Me.chkReserveAccount.TabIndex = 86
        Me.chkReserveAccount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReserveAccount.UseVisualStyleBackColor = False
        '
        'chkTransferToReserves
        '
        Me.chkTransferToReserves.AutoCheck = False
        Me.chkTransferToReserves.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTransferToReserves.Location = New System.Drawing.Point(7, 186)
        Me.chkTransferToReserves.Name = "chkTransferToReserves"
        Me.chkTransferToReserves.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTransferToReserves.Properties.Appearance.Options.UseBackColor = True
        Me.chkTransferToReserves.Properties.Appearance.Options.UseTextOptions = True
        Me.chkTransferToReserves.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTransferToReserves.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkTransferToReserves.Properties.AutoHeight = False
        Me.chkTransferToReserves.Properties.Caption = "'Transfer to Reserves' account for resale documentation purposes"
        Me.chkTransferToReserves.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTransferToReserves.Size = New System.Drawing.Size(362, 19)
        Me.chkTransferToReserves.TabIndex = 87
        Me.chkTransferToReserves.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTransferToReserves.UseVisualStyleBackColor = False
        '
        'lblAccountID
        '
        Me.lblAccountID.AutoSize = True
        Me.lblAccountID.BackColor = System.Drawing.Color.Transparent
        Me.lblAccountID.Location = New System.Drawing.Point(4, 534)
        Me.lblAccountID.Name = "lblAccountID"
        Me.lblAccountID.Size = New System.Drawing.Size(77, 13)
        Me.lblAccountID.TabIndex = 88
        Me.lblAccountID.Text = "AccountID = 0"
        '
        'btnSaveNew
        '
        Me.btnSaveNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveNew.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.ImageKey = ""
        Me.btnSaveNew.ImageOptions.ImageIndex = 0
        Me.btnSaveNew.ImageOptions.ImageList = Me.ImageList1
        Me.btnSaveNew.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveNew.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSaveNew.Location = New System.Drawing.Point(306, 519)
        Me.btnSaveNew.Name = "btnSaveNew"
        Me.btnSaveNew.Size = New System.Drawing.Size(105, 27)
        Me.btnSaveNew.TabIndex = 89
        Me.btnSaveNew.Text = " Save && New"
        Me.btnSaveNew.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveNew.UseVisualStyleBackColor = False
        '
        'lblSepLineOne
        '
        Me.lblSepLineOne.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSepLineOne.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSepLineOne.Location = New System.Drawing.Point(7, 215)
        Me.lblSepLineOne.Name = "lblSepLineOne"
        Me.lblSepLineOne.Size = New System.Drawing.Size(566, 1)
        Me.lblSepLineOne.TabIndex = 90
        '
        'lblSepLineTwo
        '
        Me.lblSepLineTwo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSepLineTwo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSepLineTwo.Location = New System.Drawing.Point(7, 261)
        Me.lblSepLineTwo.Name = "lblSepLineTwo"
        Me.lblSepLineTwo.Size = New System.Drawing.Size(566, 1)
        Me.lblSepLineTwo.TabIndex = 91
        '
        'frmAccount
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(579, 552)
        Me.Controls.Add(Me.lblSepLineTwo)
        Me.Controls.Add(Me.lblSepLineOne)
        Me.Controls.Add(Me.btnSaveNew)
        Me.Controls.Add(Me.lblAccountID)
        Me.Controls.Add(Me.chkTransferToReserves)
        Me.Controls.Add(Me.chkReserveAccount)
        Me.Controls.Add(Me.chkActive)
        Me.Controls.Add(Me.grpCheckOptions)
        Me.Controls.Add(Me.llEdit)
        Me.Controls.Add(Me.llDelType)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cboAccountTypes)
        Me.Controls.Add(Me.cboCategories)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.cboSubAccounts)
        Me.Controls.Add(Me.chkSubAccount)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtAccountName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtAccountNumber)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAccount"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "General Ledger Account Detail"
        CType(Me.txtAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSubAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSubAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccountTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccountTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.pbACHCompanyID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtACHCompanyID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNextCheckNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheckNumSeries.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClearBank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACHPaymentAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACHPaymentAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnChangeStartingCheckNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartingCheckNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSelectBank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCheckOptions.ResumeLayout(False)
        Me.grpCheckOptions.PerformLayout()
        CType(Me.pbHelpDuplicate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtThresholdAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverrideDigitalSignature.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverrideDigitalSignature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBankAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBankAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOtherAccountName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowAccountName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowAccountName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFractional.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFractional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReserveAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReserveAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTransferToReserves.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTransferToReserves, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSaveNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents txtAccountNumber As ControlsLib.DJTextBox
    Private WithEvents txtAccountName As ControlsLib.DJTextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents chkSubAccount As ControlsLib.TGCheckBox
    Private WithEvents cboSubAccounts As ControlsLib.BMComboBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents cboCategories As ControlsLib.BMComboBox
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents cboAccountTypes As ControlsLib.BMComboBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents btnSelectBank As ControlsLib.DJButton
    Private WithEvents txtBankAccountNumber As ControlsLib.DJTextBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents lblBankInfo As System.Windows.Forms.Label
    Private WithEvents llDelType As ControlsLib.DJLinkLabel
    Private WithEvents txtStartingCheckNumber As ControlsLib.DJTextBox
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents btnChangeStartingCheckNumber As ControlsLib.DJButton
    Private WithEvents llEdit As ControlsLib.DJLinkLabel
    Private WithEvents chkACHPaymentAccount As ControlsLib.TGCheckBox
    Private WithEvents grpCheckOptions As System.Windows.Forms.GroupBox
    Private WithEvents chkFractional As ControlsLib.TGCheckBox
    Private WithEvents chkLocation As ControlsLib.TGCheckBox
    Private WithEvents txtOtherAccountName As ControlsLib.DJTextBox
    Private WithEvents rUseOther As System.Windows.Forms.RadioButton
    Private WithEvents rUseName As System.Windows.Forms.RadioButton
    Private WithEvents chkShowAccountName As ControlsLib.TGCheckBox
    Private WithEvents chkBankAddress As ControlsLib.TGCheckBox
    Private WithEvents chkActive As ControlsLib.TGCheckBox
    Private WithEvents chkReserveAccount As ControlsLib.TGCheckBox
    Private WithEvents chkTransferToReserves As ControlsLib.TGCheckBox
    Private WithEvents lblAccountID As System.Windows.Forms.Label
    Private WithEvents btnClearBank As ControlsLib.DJButton
    Private WithEvents txtRequireSave As System.Windows.Forms.Label
    Private WithEvents txtNextCheckNumber As ControlsLib.DJTextBox
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents txtCheckNumSeries As ControlsLib.DJTextBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents txtACHCompanyID As ControlsLib.DJTextBox
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents txtThresholdAmount As ControlsLib.DJTextBox
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents chkOverrideDigitalSignature As ControlsLib.TGCheckBox
    Private WithEvents pbHelpDuplicate As System.Windows.Forms.PictureBox
    Private WithEvents Label12 As System.Windows.Forms.Label
    Private WithEvents pbACHCompanyID As System.Windows.Forms.PictureBox
    Private WithEvents btnSaveNew As ControlsLib.DJButton
    Private WithEvents lblSepLineOne As System.Windows.Forms.Label
    Private WithEvents lblSepLineTwo As System.Windows.Forms.Label
End Class
