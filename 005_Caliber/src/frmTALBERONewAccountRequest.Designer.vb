<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTALBERONewAccountRequest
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTALBERONewAccountRequest))
        Me.txtMgmtCoName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lable464 = New DevExpress.XtraEditors.LabelControl()
        Me.txtTaxID = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtMgmtCoAddress = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtMgmtCoCity = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtMgmtCoState = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtMgmtCoZip = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.txtMgmtCoPhone = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.txtMgmtCoFax = New DevExpress.XtraEditors.TextEdit()
        Me.pnlClientInfo = New DevExpress.XtraEditors.PanelControl()
        Me.txtHOALegalName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.txtHOATaxID = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbFrequency = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkExistingCustomer = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.txtHOABusinessEntityType = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.txtAvgAmountAssessed = New DevExpress.XtraEditors.TextEdit()
        Me.txtStateOfOrganizaion = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.txtNumberOfDoors = New DevExpress.XtraEditors.TextEdit()
        Me.txtHOAAlternateMailingAddress = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.dtpLockboxLiveDate = New DevExpress.XtraEditors.DateEdit()
        Me.txtLockboxID = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlMgmtCoINfo = New DevExpress.XtraEditors.PanelControl()
        Me.pnlAccountInfo = New DevExpress.XtraEditors.PanelControl()
        Me.txtTermLength = New System.Windows.Forms.NumericUpDown()
        Me.lblTerm = New DevExpress.XtraEditors.LabelControl()
        Me.txtAmount = New DevExpress.XtraEditors.TextEdit()
        Me.lblAmount = New DevExpress.XtraEditors.LabelControl()
        Me.cmbAccountPurpose = New ControlsLib.BMComboBox()
        Me.lblOtherExplanation = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.txtRemoteDepositNickname = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.txtOnlineCaptureNickname = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.txtBankStatementLine2 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.txtBankStatementLine1 = New DevExpress.XtraEditors.TextEdit()
        Me.rgAccountType = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.txtOtherExplanation = New DevExpress.XtraEditors.TextEdit()
        Me.btnBack = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlContactInfo = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl27 = New DevExpress.XtraEditors.LabelControl()
        Me.llRemove = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.llAddDoc = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.ListBoxControl1 = New DevExpress.XtraEditors.ListBoxControl()
        Me.btnClear = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAttachSig = New DevExpress.XtraEditors.SimpleButton()
        Me.llSigCard = New DevExpress.XtraEditors.LabelControl()
        Me.txtComments = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl()
        Me.txtContactEmail = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl()
        Me.txtContactPhone = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.txtContactName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.txtMgmtCoName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaxID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMgmtCoAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMgmtCoCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMgmtCoState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMgmtCoZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMgmtCoPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMgmtCoFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlClientInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlClientInfo.SuspendLayout()
        CType(Me.txtHOALegalName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHOATaxID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFrequency.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExistingCustomer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHOABusinessEntityType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAvgAmountAssessed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStateOfOrganizaion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumberOfDoors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHOAAlternateMailingAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpLockboxLiveDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpLockboxLiveDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLockboxID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMgmtCoINfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMgmtCoINfo.SuspendLayout()
        CType(Me.pnlAccountInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAccountInfo.SuspendLayout()
        CType(Me.txtTermLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAccountPurpose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAccountPurpose.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemoteDepositNickname.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOnlineCaptureNickname.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankStatementLine2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankStatementLine1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgAccountType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOtherExplanation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlContactInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContactInfo.SuspendLayout()
        CType(Me.ListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContactEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContactPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContactName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtMgmtCoName
        '
        Me.txtMgmtCoName.Location = New System.Drawing.Point(12, 25)
        Me.txtMgmtCoName.Name = "txtMgmtCoName"
        Me.txtMgmtCoName.Size = New System.Drawing.Size(755, 20)
        Me.txtMgmtCoName.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 8)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(144, 13)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Management Company Name:"
        '
        'lable464
        '
        Me.lable464.Location = New System.Drawing.Point(12, 48)
        Me.lable464.Name = "lable464"
        Me.lable464.Size = New System.Drawing.Size(149, 13)
        Me.lable464.TabIndex = 3
        Me.lable464.Text = "Management Company Tax ID:"
        '
        'txtTaxID
        '
        Me.txtTaxID.Location = New System.Drawing.Point(12, 65)
        Me.txtTaxID.Name = "txtTaxID"
        Me.txtTaxID.Size = New System.Drawing.Size(194, 20)
        Me.txtTaxID.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(12, 88)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(156, 13)
        Me.LabelControl2.TabIndex = 5
        Me.LabelControl2.Text = "Management Company Address:"
        '
        'txtMgmtCoAddress
        '
        Me.txtMgmtCoAddress.Location = New System.Drawing.Point(12, 105)
        Me.txtMgmtCoAddress.Name = "txtMgmtCoAddress"
        Me.txtMgmtCoAddress.Size = New System.Drawing.Size(755, 20)
        Me.txtMgmtCoAddress.TabIndex = 2
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(12, 127)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(23, 13)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "City:"
        '
        'txtMgmtCoCity
        '
        Me.txtMgmtCoCity.Location = New System.Drawing.Point(12, 144)
        Me.txtMgmtCoCity.Name = "txtMgmtCoCity"
        Me.txtMgmtCoCity.Size = New System.Drawing.Size(194, 20)
        Me.txtMgmtCoCity.TabIndex = 3
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(212, 127)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(30, 13)
        Me.LabelControl4.TabIndex = 9
        Me.LabelControl4.Text = "State:"
        '
        'txtMgmtCoState
        '
        Me.txtMgmtCoState.Location = New System.Drawing.Point(212, 144)
        Me.txtMgmtCoState.Name = "txtMgmtCoState"
        Me.txtMgmtCoState.Size = New System.Drawing.Size(74, 20)
        Me.txtMgmtCoState.TabIndex = 8
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(292, 127)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl5.TabIndex = 11
        Me.LabelControl5.Text = "Zip Code:"
        '
        'txtMgmtCoZip
        '
        Me.txtMgmtCoZip.Location = New System.Drawing.Point(292, 144)
        Me.txtMgmtCoZip.Name = "txtMgmtCoZip"
        Me.txtMgmtCoZip.Size = New System.Drawing.Size(114, 20)
        Me.txtMgmtCoZip.TabIndex = 4
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(12, 169)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(34, 13)
        Me.LabelControl6.TabIndex = 13
        Me.LabelControl6.Text = "Phone:"
        '
        'txtMgmtCoPhone
        '
        Me.txtMgmtCoPhone.Location = New System.Drawing.Point(12, 186)
        Me.txtMgmtCoPhone.Name = "txtMgmtCoPhone"
        Me.txtMgmtCoPhone.Size = New System.Drawing.Size(194, 20)
        Me.txtMgmtCoPhone.TabIndex = 5
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(212, 169)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(22, 13)
        Me.LabelControl7.TabIndex = 15
        Me.LabelControl7.Text = "Fax:"
        '
        'txtMgmtCoFax
        '
        Me.txtMgmtCoFax.Location = New System.Drawing.Point(212, 186)
        Me.txtMgmtCoFax.Name = "txtMgmtCoFax"
        Me.txtMgmtCoFax.Size = New System.Drawing.Size(194, 20)
        Me.txtMgmtCoFax.TabIndex = 6
        '
        'pnlClientInfo
        '
        Me.pnlClientInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlClientInfo.Controls.Add(Me.txtHOALegalName)
        Me.pnlClientInfo.Controls.Add(Me.LabelControl8)
        Me.pnlClientInfo.Controls.Add(Me.txtHOATaxID)
        Me.pnlClientInfo.Controls.Add(Me.LabelControl9)
        Me.pnlClientInfo.Controls.Add(Me.cmbFrequency)
        Me.pnlClientInfo.Controls.Add(Me.chkExistingCustomer)
        Me.pnlClientInfo.Controls.Add(Me.LabelControl17)
        Me.pnlClientInfo.Controls.Add(Me.txtHOABusinessEntityType)
        Me.pnlClientInfo.Controls.Add(Me.LabelControl16)
        Me.pnlClientInfo.Controls.Add(Me.LabelControl10)
        Me.pnlClientInfo.Controls.Add(Me.txtAvgAmountAssessed)
        Me.pnlClientInfo.Controls.Add(Me.txtStateOfOrganizaion)
        Me.pnlClientInfo.Controls.Add(Me.LabelControl15)
        Me.pnlClientInfo.Controls.Add(Me.LabelControl11)
        Me.pnlClientInfo.Controls.Add(Me.txtNumberOfDoors)
        Me.pnlClientInfo.Controls.Add(Me.txtHOAAlternateMailingAddress)
        Me.pnlClientInfo.Controls.Add(Me.LabelControl14)
        Me.pnlClientInfo.Controls.Add(Me.LabelControl12)
        Me.pnlClientInfo.Controls.Add(Me.dtpLockboxLiveDate)
        Me.pnlClientInfo.Controls.Add(Me.txtLockboxID)
        Me.pnlClientInfo.Controls.Add(Me.LabelControl13)
        Me.pnlClientInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnlClientInfo.Name = "pnlClientInfo"
        Me.pnlClientInfo.Size = New System.Drawing.Size(778, 231)
        Me.pnlClientInfo.TabIndex = 56
        '
        'txtHOALegalName
        '
        Me.txtHOALegalName.Location = New System.Drawing.Point(12, 25)
        Me.txtHOALegalName.Name = "txtHOALegalName"
        Me.txtHOALegalName.Size = New System.Drawing.Size(755, 20)
        Me.txtHOALegalName.TabIndex = 0
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(12, 8)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(84, 13)
        Me.LabelControl8.TabIndex = 17
        Me.LabelControl8.Text = "HOA Legal Name:"
        '
        'txtHOATaxID
        '
        Me.txtHOATaxID.Location = New System.Drawing.Point(12, 64)
        Me.txtHOATaxID.Name = "txtHOATaxID"
        Me.txtHOATaxID.Size = New System.Drawing.Size(194, 20)
        Me.txtHOATaxID.TabIndex = 1
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(12, 47)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(61, 13)
        Me.LabelControl9.TabIndex = 19
        Me.LabelControl9.Text = "HOA Tax ID:"
        '
        'cmbFrequency
        '
        Me.cmbFrequency.Location = New System.Drawing.Point(404, 144)
        Me.cmbFrequency.Name = "cmbFrequency"
        Me.cmbFrequency.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFrequency.Properties.Items.AddRange(New Object() {"Monthly", "Quarterly", "Semi-Annually", "Annually"})
        Me.cmbFrequency.Size = New System.Drawing.Size(92, 20)
        Me.cmbFrequency.TabIndex = 10
        '
        'chkExistingCustomer
        '
        Me.chkExistingCustomer.Location = New System.Drawing.Point(638, 64)
        Me.chkExistingCustomer.Name = "chkExistingCustomer"
        Me.chkExistingCustomer.Properties.Caption = "Existing Customer"
        Me.chkExistingCustomer.Size = New System.Drawing.Size(129, 20)
        Me.chkExistingCustomer.TabIndex = 5
        '
        'LabelControl17
        '
        Me.LabelControl17.Location = New System.Drawing.Point(404, 127)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(115, 13)
        Me.LabelControl17.TabIndex = 36
        Me.LabelControl17.Text = "Assessment Frequency:"
        '
        'txtHOABusinessEntityType
        '
        Me.txtHOABusinessEntityType.EditValue = "Corporation"
        Me.txtHOABusinessEntityType.Location = New System.Drawing.Point(212, 64)
        Me.txtHOABusinessEntityType.Name = "txtHOABusinessEntityType"
        Me.txtHOABusinessEntityType.Size = New System.Drawing.Size(194, 20)
        Me.txtHOABusinessEntityType.TabIndex = 2
        '
        'LabelControl16
        '
        Me.LabelControl16.Location = New System.Drawing.Point(250, 127)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(127, 13)
        Me.LabelControl16.TabIndex = 34
        Me.LabelControl16.Text = "Average Amout Assessed:"
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(212, 47)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(128, 13)
        Me.LabelControl10.TabIndex = 22
        Me.LabelControl10.Text = "HOA Business Entity Type:"
        '
        'txtAvgAmountAssessed
        '
        Me.txtAvgAmountAssessed.Location = New System.Drawing.Point(250, 144)
        Me.txtAvgAmountAssessed.Name = "txtAvgAmountAssessed"
        Me.txtAvgAmountAssessed.Size = New System.Drawing.Size(148, 20)
        Me.txtAvgAmountAssessed.TabIndex = 9
        '
        'txtStateOfOrganizaion
        '
        Me.txtStateOfOrganizaion.Location = New System.Drawing.Point(412, 64)
        Me.txtStateOfOrganizaion.Name = "txtStateOfOrganizaion"
        Me.txtStateOfOrganizaion.Size = New System.Drawing.Size(107, 20)
        Me.txtStateOfOrganizaion.TabIndex = 3
        '
        'LabelControl15
        '
        Me.LabelControl15.Location = New System.Drawing.Point(137, 127)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(85, 13)
        Me.LabelControl15.TabIndex = 32
        Me.LabelControl15.Text = "Number of Doors:"
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(412, 47)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(107, 13)
        Me.LabelControl11.TabIndex = 24
        Me.LabelControl11.Text = "State of Organization:"
        '
        'txtNumberOfDoors
        '
        Me.txtNumberOfDoors.Location = New System.Drawing.Point(137, 144)
        Me.txtNumberOfDoors.Name = "txtNumberOfDoors"
        Me.txtNumberOfDoors.Size = New System.Drawing.Size(107, 20)
        Me.txtNumberOfDoors.TabIndex = 8
        '
        'txtHOAAlternateMailingAddress
        '
        Me.txtHOAAlternateMailingAddress.Location = New System.Drawing.Point(12, 104)
        Me.txtHOAAlternateMailingAddress.Name = "txtHOAAlternateMailingAddress"
        Me.txtHOAAlternateMailingAddress.Size = New System.Drawing.Size(755, 20)
        Me.txtHOAAlternateMailingAddress.TabIndex = 6
        '
        'LabelControl14
        '
        Me.LabelControl14.Location = New System.Drawing.Point(12, 127)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(91, 13)
        Me.LabelControl14.TabIndex = 30
        Me.LabelControl14.Text = "Lockbox Live Date:"
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(12, 87)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(151, 13)
        Me.LabelControl12.TabIndex = 26
        Me.LabelControl12.Text = "HOA Alternate Mailing Address:"
        '
        'dtpLockboxLiveDate
        '
        Me.dtpLockboxLiveDate.EditValue = Nothing
        Me.dtpLockboxLiveDate.Location = New System.Drawing.Point(12, 144)
        Me.dtpLockboxLiveDate.Name = "dtpLockboxLiveDate"
        Me.dtpLockboxLiveDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpLockboxLiveDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpLockboxLiveDate.Size = New System.Drawing.Size(119, 20)
        Me.dtpLockboxLiveDate.TabIndex = 7
        '
        'txtLockboxID
        '
        Me.txtLockboxID.Location = New System.Drawing.Point(525, 64)
        Me.txtLockboxID.Name = "txtLockboxID"
        Me.txtLockboxID.Size = New System.Drawing.Size(107, 20)
        Me.txtLockboxID.TabIndex = 4
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(525, 47)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(97, 13)
        Me.LabelControl13.TabIndex = 28
        Me.LabelControl13.Text = "Lockbox ID Number:"
        '
        'pnlMgmtCoINfo
        '
        Me.pnlMgmtCoINfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlMgmtCoINfo.Controls.Add(Me.LabelControl1)
        Me.pnlMgmtCoINfo.Controls.Add(Me.txtMgmtCoName)
        Me.pnlMgmtCoINfo.Controls.Add(Me.LabelControl7)
        Me.pnlMgmtCoINfo.Controls.Add(Me.txtTaxID)
        Me.pnlMgmtCoINfo.Controls.Add(Me.txtMgmtCoFax)
        Me.pnlMgmtCoINfo.Controls.Add(Me.lable464)
        Me.pnlMgmtCoINfo.Controls.Add(Me.LabelControl6)
        Me.pnlMgmtCoINfo.Controls.Add(Me.txtMgmtCoAddress)
        Me.pnlMgmtCoINfo.Controls.Add(Me.txtMgmtCoPhone)
        Me.pnlMgmtCoINfo.Controls.Add(Me.LabelControl2)
        Me.pnlMgmtCoINfo.Controls.Add(Me.LabelControl5)
        Me.pnlMgmtCoINfo.Controls.Add(Me.txtMgmtCoCity)
        Me.pnlMgmtCoINfo.Controls.Add(Me.txtMgmtCoZip)
        Me.pnlMgmtCoINfo.Controls.Add(Me.LabelControl3)
        Me.pnlMgmtCoINfo.Controls.Add(Me.LabelControl4)
        Me.pnlMgmtCoINfo.Controls.Add(Me.txtMgmtCoState)
        Me.pnlMgmtCoINfo.Location = New System.Drawing.Point(0, 0)
        Me.pnlMgmtCoINfo.Name = "pnlMgmtCoINfo"
        Me.pnlMgmtCoINfo.Size = New System.Drawing.Size(778, 231)
        Me.pnlMgmtCoINfo.TabIndex = 38
        '
        'pnlAccountInfo
        '
        Me.pnlAccountInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlAccountInfo.Controls.Add(Me.txtTermLength)
        Me.pnlAccountInfo.Controls.Add(Me.lblTerm)
        Me.pnlAccountInfo.Controls.Add(Me.txtAmount)
        Me.pnlAccountInfo.Controls.Add(Me.lblAmount)
        Me.pnlAccountInfo.Controls.Add(Me.cmbAccountPurpose)
        Me.pnlAccountInfo.Controls.Add(Me.lblOtherExplanation)
        Me.pnlAccountInfo.Controls.Add(Me.LabelControl22)
        Me.pnlAccountInfo.Controls.Add(Me.txtRemoteDepositNickname)
        Me.pnlAccountInfo.Controls.Add(Me.LabelControl21)
        Me.pnlAccountInfo.Controls.Add(Me.txtOnlineCaptureNickname)
        Me.pnlAccountInfo.Controls.Add(Me.LabelControl20)
        Me.pnlAccountInfo.Controls.Add(Me.txtBankStatementLine2)
        Me.pnlAccountInfo.Controls.Add(Me.LabelControl19)
        Me.pnlAccountInfo.Controls.Add(Me.txtBankStatementLine1)
        Me.pnlAccountInfo.Controls.Add(Me.rgAccountType)
        Me.pnlAccountInfo.Controls.Add(Me.LabelControl18)
        Me.pnlAccountInfo.Controls.Add(Me.txtOtherExplanation)
        Me.pnlAccountInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnlAccountInfo.Name = "pnlAccountInfo"
        Me.pnlAccountInfo.Size = New System.Drawing.Size(778, 231)
        Me.pnlAccountInfo.TabIndex = 57
        '
        'txtTermLength
        '
        Me.txtTermLength.Location = New System.Drawing.Point(210, 48)
        Me.txtTermLength.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.txtTermLength.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtTermLength.Name = "txtTermLength"
        Me.txtTermLength.Size = New System.Drawing.Size(187, 21)
        Me.txtTermLength.TabIndex = 66
        Me.txtTermLength.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblTerm
        '
        Me.lblTerm.Location = New System.Drawing.Point(212, 34)
        Me.lblTerm.Name = "lblTerm"
        Me.lblTerm.Size = New System.Drawing.Size(64, 13)
        Me.lblTerm.TabIndex = 64
        Me.lblTerm.Text = "Term Length:"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(212, 49)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Properties.Mask.EditMask = "n2"
        Me.txtAmount.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtAmount.Size = New System.Drawing.Size(186, 20)
        Me.txtAmount.TabIndex = 63
        '
        'lblAmount
        '
        Me.lblAmount.Location = New System.Drawing.Point(212, 34)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(41, 13)
        Me.lblAmount.TabIndex = 62
        Me.lblAmount.Text = "Amount:"
        '
        'cmbAccountPurpose
        '
        Me.cmbAccountPurpose.AutoCompleteCustomSource = CType(resources.GetObject("cmbAccountPurpose.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cmbAccountPurpose.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbAccountPurpose.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbAccountPurpose.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbAccountPurpose.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAccountPurpose.DropDownWidth = 0
        Me.cmbAccountPurpose.DroppedDown = False
        Me.cmbAccountPurpose.FormattingEnabled = False
        Me.cmbAccountPurpose.Location = New System.Drawing.Point(12, 49)
        Me.cmbAccountPurpose.MaxDropDownItems = 7
        Me.cmbAccountPurpose.Name = "cmbAccountPurpose"
        Me.cmbAccountPurpose.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAccountPurpose.Size = New System.Drawing.Size(187, 20)
        Me.cmbAccountPurpose.Sorted = False
        Me.cmbAccountPurpose.TabIndex = 61
        '
        'lblOtherExplanation
        '
        Me.lblOtherExplanation.Location = New System.Drawing.Point(214, 34)
        Me.lblOtherExplanation.Name = "lblOtherExplanation"
        Me.lblOtherExplanation.Size = New System.Drawing.Size(91, 13)
        Me.lblOtherExplanation.TabIndex = 60
        Me.lblOtherExplanation.Text = "Other Explanation:"
        '
        'LabelControl22
        '
        Me.LabelControl22.Location = New System.Drawing.Point(12, 189)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(128, 13)
        Me.LabelControl22.TabIndex = 59
        Me.LabelControl22.Text = "Remote Deposit Nickname:"
        '
        'txtRemoteDepositNickname
        '
        Me.txtRemoteDepositNickname.Location = New System.Drawing.Point(12, 206)
        Me.txtRemoteDepositNickname.Name = "txtRemoteDepositNickname"
        Me.txtRemoteDepositNickname.Size = New System.Drawing.Size(755, 20)
        Me.txtRemoteDepositNickname.TabIndex = 4
        '
        'LabelControl21
        '
        Me.LabelControl21.Location = New System.Drawing.Point(12, 151)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(124, 13)
        Me.LabelControl21.TabIndex = 57
        Me.LabelControl21.Text = "Online Capture Nickname:"
        '
        'txtOnlineCaptureNickname
        '
        Me.txtOnlineCaptureNickname.Location = New System.Drawing.Point(12, 168)
        Me.txtOnlineCaptureNickname.Name = "txtOnlineCaptureNickname"
        Me.txtOnlineCaptureNickname.Size = New System.Drawing.Size(755, 20)
        Me.txtOnlineCaptureNickname.TabIndex = 3
        '
        'LabelControl20
        '
        Me.LabelControl20.Location = New System.Drawing.Point(12, 111)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(111, 13)
        Me.LabelControl20.TabIndex = 55
        Me.LabelControl20.Text = "Bank Statement Line 2:"
        '
        'txtBankStatementLine2
        '
        Me.txtBankStatementLine2.Location = New System.Drawing.Point(12, 128)
        Me.txtBankStatementLine2.Name = "txtBankStatementLine2"
        Me.txtBankStatementLine2.Size = New System.Drawing.Size(755, 20)
        Me.txtBankStatementLine2.TabIndex = 2
        '
        'LabelControl19
        '
        Me.LabelControl19.Location = New System.Drawing.Point(12, 72)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(111, 13)
        Me.LabelControl19.TabIndex = 53
        Me.LabelControl19.Text = "Bank Statement Line 1:"
        '
        'txtBankStatementLine1
        '
        Me.txtBankStatementLine1.Location = New System.Drawing.Point(12, 89)
        Me.txtBankStatementLine1.Name = "txtBankStatementLine1"
        Me.txtBankStatementLine1.Size = New System.Drawing.Size(755, 20)
        Me.txtBankStatementLine1.TabIndex = 1
        '
        'rgAccountType
        '
        Me.rgAccountType.Location = New System.Drawing.Point(12, 4)
        Me.rgAccountType.Name = "rgAccountType"
        Me.rgAccountType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgAccountType.Properties.Appearance.Options.UseBackColor = True
        Me.rgAccountType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgAccountType.Properties.Columns = 3
        Me.rgAccountType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Checking Account"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Money Market Account"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "CD")})
        Me.rgAccountType.Size = New System.Drawing.Size(484, 28)
        Me.rgAccountType.TabIndex = 51
        '
        'LabelControl18
        '
        Me.LabelControl18.Location = New System.Drawing.Point(12, 34)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(85, 13)
        Me.LabelControl18.TabIndex = 50
        Me.LabelControl18.Text = "Account Purpose:"
        '
        'txtOtherExplanation
        '
        Me.txtOtherExplanation.Location = New System.Drawing.Point(212, 49)
        Me.txtOtherExplanation.Name = "txtOtherExplanation"
        Me.txtOtherExplanation.Size = New System.Drawing.Size(555, 20)
        Me.txtOtherExplanation.TabIndex = 0
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.ImageOptions.ImageUri.Uri = "DoublePrev;Size16x16"
        Me.btnBack.Location = New System.Drawing.Point(537, 249)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(72, 27)
        Me.btnBack.TabIndex = 60
        Me.btnBack.Text = "Back"
        Me.btnBack.Visible = False
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.ImageOptions.ImageUri.Uri = "DoubleNext;Size16x16"
        Me.btnNext.Location = New System.Drawing.Point(615, 249)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(72, 27)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Next"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16"
        Me.btnCancel.Location = New System.Drawing.Point(693, 249)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'pnlContactInfo
        '
        Me.pnlContactInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlContactInfo.Controls.Add(Me.LabelControl27)
        Me.pnlContactInfo.Controls.Add(Me.llRemove)
        Me.pnlContactInfo.Controls.Add(Me.llAddDoc)
        Me.pnlContactInfo.Controls.Add(Me.ListBoxControl1)
        Me.pnlContactInfo.Controls.Add(Me.btnClear)
        Me.pnlContactInfo.Controls.Add(Me.btnAttachSig)
        Me.pnlContactInfo.Controls.Add(Me.llSigCard)
        Me.pnlContactInfo.Controls.Add(Me.txtComments)
        Me.pnlContactInfo.Controls.Add(Me.LabelControl26)
        Me.pnlContactInfo.Controls.Add(Me.txtContactEmail)
        Me.pnlContactInfo.Controls.Add(Me.LabelControl25)
        Me.pnlContactInfo.Controls.Add(Me.txtContactPhone)
        Me.pnlContactInfo.Controls.Add(Me.LabelControl24)
        Me.pnlContactInfo.Controls.Add(Me.txtContactName)
        Me.pnlContactInfo.Controls.Add(Me.LabelControl23)
        Me.pnlContactInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnlContactInfo.Name = "pnlContactInfo"
        Me.pnlContactInfo.Size = New System.Drawing.Size(778, 231)
        Me.pnlContactInfo.TabIndex = 61
        '
        'LabelControl27
        '
        Me.LabelControl27.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl27.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl27.Location = New System.Drawing.Point(429, 132)
        Me.LabelControl27.Name = "LabelControl27"
        Me.LabelControl27.Size = New System.Drawing.Size(133, 13)
        Me.LabelControl27.TabIndex = 67
        Me.LabelControl27.Text = "Additional Files (limit 20MB):"
        '
        'llRemove
        '
        Me.llRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llRemove.Location = New System.Drawing.Point(728, 135)
        Me.llRemove.Name = "llRemove"
        Me.llRemove.Size = New System.Drawing.Size(39, 13)
        Me.llRemove.TabIndex = 66
        Me.llRemove.Text = "Remove"
        '
        'llAddDoc
        '
        Me.llAddDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llAddDoc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llAddDoc.Location = New System.Drawing.Point(703, 135)
        Me.llAddDoc.Name = "llAddDoc"
        Me.llAddDoc.Size = New System.Drawing.Size(19, 13)
        Me.llAddDoc.TabIndex = 65
        Me.llAddDoc.Text = "Add"
        '
        'ListBoxControl1
        '
        Me.ListBoxControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListBoxControl1.Location = New System.Drawing.Point(429, 151)
        Me.ListBoxControl1.Name = "ListBoxControl1"
        Me.ListBoxControl1.Size = New System.Drawing.Size(338, 64)
        Me.ListBoxControl1.TabIndex = 64
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.ImageOptions.ImageUri.Uri = "Clear;Size16x16"
        Me.btnClear.Location = New System.Drawing.Point(331, 105)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(67, 27)
        Me.btnClear.TabIndex = 63
        Me.btnClear.Text = "Clear"
        '
        'btnAttachSig
        '
        Me.btnAttachSig.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAttachSig.ImageOptions.ImageUri.Uri = "ExportToIMG;Size16x16"
        Me.btnAttachSig.Location = New System.Drawing.Point(214, 105)
        Me.btnAttachSig.Name = "btnAttachSig"
        Me.btnAttachSig.Size = New System.Drawing.Size(111, 27)
        Me.btnAttachSig.TabIndex = 62
        Me.btnAttachSig.Text = "Attach Signature"
        '
        'llSigCard
        '
        Me.llSigCard.AutoEllipsis = True
        Me.llSigCard.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.llSigCard.Location = New System.Drawing.Point(404, 108)
        Me.llSigCard.Name = "llSigCard"
        Me.llSigCard.Size = New System.Drawing.Size(363, 20)
        Me.llSigCard.TabIndex = 13
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(12, 150)
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(394, 65)
        Me.txtComments.TabIndex = 3
        '
        'LabelControl26
        '
        Me.LabelControl26.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl26.Location = New System.Drawing.Point(12, 132)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(54, 13)
        Me.LabelControl26.TabIndex = 11
        Me.LabelControl26.Text = "Comments:"
        '
        'txtContactEmail
        '
        Me.txtContactEmail.Location = New System.Drawing.Point(12, 69)
        Me.txtContactEmail.Name = "txtContactEmail"
        Me.txtContactEmail.Size = New System.Drawing.Size(755, 20)
        Me.txtContactEmail.TabIndex = 1
        '
        'LabelControl25
        '
        Me.LabelControl25.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl25.Location = New System.Drawing.Point(12, 52)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(69, 13)
        Me.LabelControl25.TabIndex = 9
        Me.LabelControl25.Text = "Contact Email:"
        '
        'txtContactPhone
        '
        Me.txtContactPhone.Location = New System.Drawing.Point(12, 108)
        Me.txtContactPhone.Name = "txtContactPhone"
        Me.txtContactPhone.Size = New System.Drawing.Size(194, 20)
        Me.txtContactPhone.TabIndex = 2
        '
        'LabelControl24
        '
        Me.LabelControl24.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl24.Location = New System.Drawing.Point(12, 91)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(75, 13)
        Me.LabelControl24.TabIndex = 7
        Me.LabelControl24.Text = "Contact Phone:"
        '
        'txtContactName
        '
        Me.txtContactName.Location = New System.Drawing.Point(12, 31)
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.Size = New System.Drawing.Size(755, 20)
        Me.txtContactName.TabIndex = 0
        '
        'LabelControl23
        '
        Me.LabelControl23.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl23.Location = New System.Drawing.Point(12, 14)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(72, 13)
        Me.LabelControl23.TabIndex = 5
        Me.LabelControl23.Text = "Contact Name:"
        '
        'frmTALBERONewAccountRequest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 288)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.pnlAccountInfo)
        Me.Controls.Add(Me.pnlContactInfo)
        Me.Controls.Add(Me.pnlMgmtCoINfo)
        Me.Controls.Add(Me.pnlClientInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmTALBERONewAccountRequest"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Garvorio Bank Account Request"
        CType(Me.txtMgmtCoName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaxID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMgmtCoAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMgmtCoCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMgmtCoState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMgmtCoZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMgmtCoPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMgmtCoFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlClientInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlClientInfo.ResumeLayout(False)
        Me.pnlClientInfo.PerformLayout()
        CType(Me.txtHOALegalName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHOATaxID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFrequency.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExistingCustomer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHOABusinessEntityType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAvgAmountAssessed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStateOfOrganizaion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumberOfDoors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHOAAlternateMailingAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpLockboxLiveDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpLockboxLiveDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLockboxID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMgmtCoINfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMgmtCoINfo.ResumeLayout(False)
        Me.pnlMgmtCoINfo.PerformLayout()
        CType(Me.pnlAccountInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAccountInfo.ResumeLayout(False)
        Me.pnlAccountInfo.PerformLayout()
        CType(Me.txtTermLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAccountPurpose.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAccountPurpose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemoteDepositNickname.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOnlineCaptureNickname.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankStatementLine2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankStatementLine1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgAccountType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOtherExplanation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlContactInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContactInfo.ResumeLayout(False)
        Me.pnlContactInfo.PerformLayout()
        CType(Me.ListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContactEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContactPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContactName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtMgmtCoName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lable464 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTaxID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtMgmtCoAddress As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtMgmtCoCity As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtMgmtCoState As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtMgmtCoZip As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtMgmtCoPhone As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtMgmtCoFax As DevExpress.XtraEditors.TextEdit
    Friend WithEvents pnlClientInfo As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtHOALegalName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHOATaxID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbFrequency As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents chkExistingCustomer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHOABusinessEntityType As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAvgAmountAssessed As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtStateOfOrganizaion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNumberOfDoors As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtHOAAlternateMailingAddress As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dtpLockboxLiveDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtLockboxID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlMgmtCoINfo As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlAccountInfo As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRemoteDepositNickname As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtOnlineCaptureNickname As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBankStatementLine2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBankStatementLine1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents rgAccountType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtOtherExplanation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnBack As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlContactInfo As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtContactEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl25 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtContactPhone As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtContactName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl23 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl26 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtComments As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents llSigCard As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnAttachSig As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ListBoxControl1 As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LabelControl27 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents llRemove As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents llAddDoc As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents lblOtherExplanation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbAccountPurpose As ControlsLib.BMComboBox
    Friend WithEvents lblAmount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAmount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblTerm As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTermLength As NumericUpDown
End Class
