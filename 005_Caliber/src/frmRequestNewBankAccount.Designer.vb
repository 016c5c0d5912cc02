<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRequestNewBankAccount
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRequestNewBankAccount))
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.txtAmount = New DevExpress.XtraEditors.TextEdit()
        Me.chkSetupACH = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSetupLockbox = New DevExpress.XtraEditors.CheckEdit()
        Me.lblAmount = New DevExpress.XtraEditors.LabelControl()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.lblAccountType = New DevExpress.XtraEditors.LabelControl()
        Me.txtTitle = New DevExpress.XtraEditors.TextEdit()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.btnBeneficialOwnerInfo = New DevExpress.XtraEditors.SimpleButton()
        Me.lblAssociationInfoMessage = New DevExpress.XtraEditors.LabelControl()
        Me.lblRequestorEmail = New DevExpress.XtraEditors.LabelControl()
        Me.lblRequestorName = New DevExpress.XtraEditors.LabelControl()
        Me.txtRequestorEmail = New DevExpress.XtraEditors.TextEdit()
        Me.lblBeneficialOwner = New DevExpress.XtraEditors.LabelControl()
        Me.txtRequestorName = New DevExpress.XtraEditors.TextEdit()
        Me.txtBeneficialOwner = New DevExpress.XtraEditors.TextEdit()
        Me.lblAssociationId = New DevExpress.XtraEditors.LabelControl()
        Me.txtAssociationId = New DevExpress.XtraEditors.TextEdit()
        Me.lblTin = New DevExpress.XtraEditors.LabelControl()
        Me.lblShortName = New DevExpress.XtraEditors.LabelControl()
        Me.lblLegalName = New DevExpress.XtraEditors.LabelControl()
        Me.txtTin = New DevExpress.XtraEditors.TextEdit()
        Me.txtShortName = New DevExpress.XtraEditors.TextEdit()
        Me.txtLegalName = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.lupAccountTypes = New DevExpress.XtraEditors.LookUpEdit()
        Me.btnDebitAccountInfo = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.btnEditDebitAccount = New DevExpress.XtraEditors.SimpleButton()
        Me.txtDebitRoutingNumber = New DevExpress.XtraEditors.TextEdit()
        Me.lblDebitRoutingNumber = New DevExpress.XtraEditors.LabelControl()
        Me.txtDebitAccountNumber = New DevExpress.XtraEditors.TextEdit()
        Me.lblDebitAccountNumber = New DevExpress.XtraEditors.LabelControl()
        Me.btnHelp = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAddNew = New DevExpress.XtraEditors.SimpleButton()
        Me.lblSupportingDocs = New DevExpress.XtraEditors.LabelControl()
        Me.gcSupportingDocs = New DevExpress.XtraGrid.GridControl()
        Me.gvSupportingDocs = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colDocType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cboDocType = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.colFilename = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.txtFilepath = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colDelete = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnDelete = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.btnBrowseFiles = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.btnAdd = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.hyperlinkControlViewCertText = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.lblRequired = New DevExpress.XtraEditors.LabelControl()
        Me.lblSometimesRequired = New DevExpress.XtraEditors.LabelControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSetupACH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSetupLockbox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtRequestorEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRequestorName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBeneficialOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAssociationId.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShortName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLegalName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.lupAccountTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.txtDebitRoutingNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDebitAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcSupportingDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSupportingDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDocType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilepath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBrowseFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtAmount
        '
        Me.txtAmount.EditValue = New Decimal(New Integer() {0, 0, 0, 131072})
        Me.txtAmount.Location = New System.Drawing.Point(427, 25)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Properties.DisplayFormat.FormatString = "c2"
        Me.txtAmount.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtAmount.Properties.EditFormat.FormatString = "c2"
        Me.txtAmount.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtAmount.Properties.Mask.EditMask = "c"
        Me.txtAmount.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtAmount.Properties.ValidateOnEnterKey = True
        Me.txtAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtAmount.TabIndex = 5
        '
        'chkSetupACH
        '
        Me.chkSetupACH.EditValue = True
        Me.chkSetupACH.Location = New System.Drawing.Point(10, 81)
        Me.chkSetupACH.Name = "chkSetupACH"
        Me.chkSetupACH.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSetupACH.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.chkSetupACH.Properties.Caption = "Setup ACH"
        Me.chkSetupACH.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkSetupACH.Size = New System.Drawing.Size(144, 19)
        Me.chkSetupACH.TabIndex = 2
        '
        'chkSetupLockbox
        '
        Me.chkSetupLockbox.Location = New System.Drawing.Point(10, 107)
        Me.chkSetupLockbox.Name = "chkSetupLockbox"
        Me.chkSetupLockbox.Properties.Caption = "Setup Lockbox"
        Me.chkSetupLockbox.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkSetupLockbox.Size = New System.Drawing.Size(144, 19)
        Me.chkSetupLockbox.TabIndex = 3
        '
        'lblAmount
        '
        Me.lblAmount.Location = New System.Drawing.Point(301, 28)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(78, 13)
        Me.lblAmount.TabIndex = 5
        Me.lblAmount.Text = "Starting Balance"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(386, 556)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        '
        'lblAccountType
        '
        Me.lblAccountType.Location = New System.Drawing.Point(10, 58)
        Me.lblAccountType.Name = "lblAccountType"
        Me.lblAccountType.Size = New System.Drawing.Size(72, 13)
        Me.lblAccountType.TabIndex = 9
        Me.lblAccountType.Text = "Account Type*"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(94, 29)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(189, 20)
        Me.txtTitle.TabIndex = 0
        Me.txtTitle.ToolTip = "Name of the account on the bank statement"
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(10, 32)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(20, 13)
        Me.lblTitle.TabIndex = 11
        Me.lblTitle.Text = "Title"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.btnBeneficialOwnerInfo)
        Me.GroupControl1.Controls.Add(Me.lblAssociationInfoMessage)
        Me.GroupControl1.Controls.Add(Me.lblRequestorEmail)
        Me.GroupControl1.Controls.Add(Me.lblRequestorName)
        Me.GroupControl1.Controls.Add(Me.txtRequestorEmail)
        Me.GroupControl1.Controls.Add(Me.lblBeneficialOwner)
        Me.GroupControl1.Controls.Add(Me.txtRequestorName)
        Me.GroupControl1.Controls.Add(Me.txtBeneficialOwner)
        Me.GroupControl1.Controls.Add(Me.lblAssociationId)
        Me.GroupControl1.Controls.Add(Me.txtAssociationId)
        Me.GroupControl1.Controls.Add(Me.lblTin)
        Me.GroupControl1.Controls.Add(Me.lblShortName)
        Me.GroupControl1.Controls.Add(Me.lblLegalName)
        Me.GroupControl1.Controls.Add(Me.txtTin)
        Me.GroupControl1.Controls.Add(Me.txtShortName)
        Me.GroupControl1.Controls.Add(Me.txtLegalName)
        Me.GroupControl1.Location = New System.Drawing.Point(12, 283)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(535, 258)
        Me.GroupControl1.TabIndex = 12
        Me.GroupControl1.Text = "Association Information"
        '
        'btnBeneficialOwnerInfo
        '
        Me.btnBeneficialOwnerInfo.ImageOptions.Image = CType(resources.GetObject("btnBeneficialOwnerInfo.ImageOptions.Image"), System.Drawing.Image)
        Me.btnBeneficialOwnerInfo.Location = New System.Drawing.Point(503, 175)
        Me.btnBeneficialOwnerInfo.Name = "btnBeneficialOwnerInfo"
        Me.btnBeneficialOwnerInfo.Size = New System.Drawing.Size(24, 23)
        Me.btnBeneficialOwnerInfo.TabIndex = 16
        Me.btnBeneficialOwnerInfo.ToolTip = "What is a beneficial owner?"
        '
        'lblAssociationInfoMessage
        '
        Me.lblAssociationInfoMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblAssociationInfoMessage.Appearance.Options.UseFont = True
        Me.lblAssociationInfoMessage.Appearance.Options.UseTextOptions = True
        Me.lblAssociationInfoMessage.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblAssociationInfoMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblAssociationInfoMessage.Location = New System.Drawing.Point(5, 26)
        Me.lblAssociationInfoMessage.Name = "lblAssociationInfoMessage"
        Me.lblAssociationInfoMessage.Size = New System.Drawing.Size(501, 26)
        Me.lblAssociationInfoMessage.TabIndex = 15
        Me.lblAssociationInfoMessage.Text = "The association/requester shuold be populated automatically. Editing any of these " &
    "values is NOT recommended."
        '
        'lblRequestorEmail
        '
        Me.lblRequestorEmail.Location = New System.Drawing.Point(6, 232)
        Me.lblRequestorEmail.Name = "lblRequestorEmail"
        Me.lblRequestorEmail.Size = New System.Drawing.Size(77, 13)
        Me.lblRequestorEmail.TabIndex = 13
        Me.lblRequestorEmail.Text = "Requestor Email"
        '
        'lblRequestorName
        '
        Me.lblRequestorName.Location = New System.Drawing.Point(6, 206)
        Me.lblRequestorName.Name = "lblRequestorName"
        Me.lblRequestorName.Size = New System.Drawing.Size(80, 13)
        Me.lblRequestorName.TabIndex = 12
        Me.lblRequestorName.Text = "Requestor Name"
        '
        'txtRequestorEmail
        '
        Me.txtRequestorEmail.Location = New System.Drawing.Point(124, 229)
        Me.txtRequestorEmail.Name = "txtRequestorEmail"
        Me.txtRequestorEmail.Size = New System.Drawing.Size(403, 20)
        Me.txtRequestorEmail.TabIndex = 11
        Me.txtRequestorEmail.TabStop = False
        '
        'lblBeneficialOwner
        '
        Me.lblBeneficialOwner.Location = New System.Drawing.Point(6, 180)
        Me.lblBeneficialOwner.Name = "lblBeneficialOwner"
        Me.lblBeneficialOwner.Size = New System.Drawing.Size(86, 13)
        Me.lblBeneficialOwner.TabIndex = 9
        Me.lblBeneficialOwner.Text = "Beneficial Owner*"
        '
        'txtRequestorName
        '
        Me.txtRequestorName.Location = New System.Drawing.Point(124, 203)
        Me.txtRequestorName.Name = "txtRequestorName"
        Me.txtRequestorName.Size = New System.Drawing.Size(403, 20)
        Me.txtRequestorName.TabIndex = 10
        Me.txtRequestorName.TabStop = False
        '
        'txtBeneficialOwner
        '
        Me.txtBeneficialOwner.Location = New System.Drawing.Point(124, 177)
        Me.txtBeneficialOwner.Name = "txtBeneficialOwner"
        Me.txtBeneficialOwner.Size = New System.Drawing.Size(373, 20)
        Me.txtBeneficialOwner.TabIndex = 8
        Me.txtBeneficialOwner.TabStop = False
        '
        'lblAssociationId
        '
        Me.lblAssociationId.Location = New System.Drawing.Point(6, 154)
        Me.lblAssociationId.Name = "lblAssociationId"
        Me.lblAssociationId.Size = New System.Drawing.Size(73, 13)
        Me.lblAssociationId.TabIndex = 7
        Me.lblAssociationId.Text = "Lockbox Code*"
        '
        'txtAssociationId
        '
        Me.txtAssociationId.Location = New System.Drawing.Point(124, 151)
        Me.txtAssociationId.Name = "txtAssociationId"
        Me.txtAssociationId.Size = New System.Drawing.Size(127, 20)
        Me.txtAssociationId.TabIndex = 6
        Me.txtAssociationId.TabStop = False
        Me.txtAssociationId.ToolTip = "Lockbox Code"
        '
        'lblTin
        '
        Me.lblTin.Location = New System.Drawing.Point(6, 76)
        Me.lblTin.Name = "lblTin"
        Me.lblTin.Size = New System.Drawing.Size(38, 13)
        Me.lblTin.TabIndex = 5
        Me.lblTin.Text = "Tax ID*"
        '
        'lblShortName
        '
        Me.lblShortName.Location = New System.Drawing.Point(6, 128)
        Me.lblShortName.Name = "lblShortName"
        Me.lblShortName.Size = New System.Drawing.Size(68, 13)
        Me.lblShortName.TabIndex = 4
        Me.lblShortName.Text = "Short Name**"
        '
        'lblLegalName
        '
        Me.lblLegalName.Location = New System.Drawing.Point(6, 102)
        Me.lblLegalName.Name = "lblLegalName"
        Me.lblLegalName.Size = New System.Drawing.Size(67, 13)
        Me.lblLegalName.TabIndex = 3
        Me.lblLegalName.Text = "Legal Name**"
        '
        'txtTin
        '
        Me.txtTin.Location = New System.Drawing.Point(124, 73)
        Me.txtTin.Name = "txtTin"
        Me.txtTin.Size = New System.Drawing.Size(127, 20)
        Me.txtTin.TabIndex = 2
        Me.txtTin.TabStop = False
        '
        'txtShortName
        '
        Me.txtShortName.Location = New System.Drawing.Point(124, 125)
        Me.txtShortName.Name = "txtShortName"
        Me.txtShortName.Size = New System.Drawing.Size(403, 20)
        Me.txtShortName.TabIndex = 1
        Me.txtShortName.TabStop = False
        '
        'txtLegalName
        '
        Me.txtLegalName.Location = New System.Drawing.Point(124, 99)
        Me.txtLegalName.Name = "txtLegalName"
        Me.txtLegalName.Size = New System.Drawing.Size(403, 20)
        Me.txtLegalName.TabIndex = 0
        Me.txtLegalName.TabStop = False
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.lupAccountTypes)
        Me.GroupControl2.Controls.Add(Me.btnDebitAccountInfo)
        Me.GroupControl2.Controls.Add(Me.LabelControl1)
        Me.GroupControl2.Controls.Add(Me.PanelControl1)
        Me.GroupControl2.Controls.Add(Me.btnHelp)
        Me.GroupControl2.Controls.Add(Me.btnAddNew)
        Me.GroupControl2.Controls.Add(Me.lblSupportingDocs)
        Me.GroupControl2.Controls.Add(Me.gcSupportingDocs)
        Me.GroupControl2.Controls.Add(Me.txtAmount)
        Me.GroupControl2.Controls.Add(Me.lblTitle)
        Me.GroupControl2.Controls.Add(Me.chkSetupACH)
        Me.GroupControl2.Controls.Add(Me.txtTitle)
        Me.GroupControl2.Controls.Add(Me.chkSetupLockbox)
        Me.GroupControl2.Controls.Add(Me.lblAccountType)
        Me.GroupControl2.Controls.Add(Me.lblAmount)
        Me.GroupControl2.Location = New System.Drawing.Point(12, 12)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(535, 265)
        Me.GroupControl2.TabIndex = 13
        Me.GroupControl2.Text = "Account Information"
        '
        'lupAccountTypes
        '
        Me.lupAccountTypes.EditValue = ""
        Me.lupAccountTypes.Location = New System.Drawing.Point(94, 55)
        Me.lupAccountTypes.Name = "lupAccountTypes"
        Me.lupAccountTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lupAccountTypes.Properties.ShowFooter = False
        Me.lupAccountTypes.Properties.ShowHeader = False
        Me.lupAccountTypes.Size = New System.Drawing.Size(189, 20)
        Me.lupAccountTypes.TabIndex = 1
        '
        'btnDebitAccountInfo
        '
        Me.btnDebitAccountInfo.ImageOptions.Image = CType(resources.GetObject("btnDebitAccountInfo.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDebitAccountInfo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnDebitAccountInfo.Location = New System.Drawing.Point(505, 51)
        Me.btnDebitAccountInfo.Name = "btnDebitAccountInfo"
        Me.btnDebitAccountInfo.Size = New System.Drawing.Size(22, 19)
        Me.btnDebitAccountInfo.TabIndex = 18
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(301, 57)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(67, 13)
        Me.LabelControl1.TabIndex = 22
        Me.LabelControl1.Text = "Debit Account"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnEditDebitAccount)
        Me.PanelControl1.Controls.Add(Me.txtDebitRoutingNumber)
        Me.PanelControl1.Controls.Add(Me.lblDebitRoutingNumber)
        Me.PanelControl1.Controls.Add(Me.txtDebitAccountNumber)
        Me.PanelControl1.Controls.Add(Me.lblDebitAccountNumber)
        Me.PanelControl1.Location = New System.Drawing.Point(301, 71)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(226, 58)
        Me.PanelControl1.TabIndex = 21
        '
        'btnEditDebitAccount
        '
        Me.btnEditDebitAccount.ImageOptions.ImageUri.Uri = "Zoom;Size16x16"
        Me.btnEditDebitAccount.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnEditDebitAccount.Location = New System.Drawing.Point(202, 8)
        Me.btnEditDebitAccount.Name = "btnEditDebitAccount"
        Me.btnEditDebitAccount.Size = New System.Drawing.Size(20, 20)
        Me.btnEditDebitAccount.TabIndex = 0
        '
        'txtDebitRoutingNumber
        '
        Me.txtDebitRoutingNumber.Location = New System.Drawing.Point(96, 33)
        Me.txtDebitRoutingNumber.Name = "txtDebitRoutingNumber"
        Me.txtDebitRoutingNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtDebitRoutingNumber.TabIndex = 15
        Me.txtDebitRoutingNumber.TabStop = False
        '
        'lblDebitRoutingNumber
        '
        Me.lblDebitRoutingNumber.Location = New System.Drawing.Point(12, 36)
        Me.lblDebitRoutingNumber.Name = "lblDebitRoutingNumber"
        Me.lblDebitRoutingNumber.Size = New System.Drawing.Size(77, 13)
        Me.lblDebitRoutingNumber.TabIndex = 17
        Me.lblDebitRoutingNumber.Text = "Routing Number"
        '
        'txtDebitAccountNumber
        '
        Me.txtDebitAccountNumber.Location = New System.Drawing.Point(96, 7)
        Me.txtDebitAccountNumber.Name = "txtDebitAccountNumber"
        Me.txtDebitAccountNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtDebitAccountNumber.TabIndex = 14
        Me.txtDebitAccountNumber.TabStop = False
        '
        'lblDebitAccountNumber
        '
        Me.lblDebitAccountNumber.Location = New System.Drawing.Point(12, 10)
        Me.lblDebitAccountNumber.Name = "lblDebitAccountNumber"
        Me.lblDebitAccountNumber.Size = New System.Drawing.Size(79, 13)
        Me.lblDebitAccountNumber.TabIndex = 16
        Me.lblDebitAccountNumber.Text = "Account Number"
        '
        'btnHelp
        '
        Me.btnHelp.Appearance.Image = CType(resources.GetObject("btnHelp.Appearance.Image"), System.Drawing.Image)
        Me.btnHelp.Appearance.Options.UseImage = True
        Me.btnHelp.ImageOptions.Image = CType(resources.GetObject("btnHelp.ImageOptions.Image"), System.Drawing.Image)
        Me.btnHelp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnHelp.Location = New System.Drawing.Point(513, 0)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(22, 19)
        Me.btnHelp.TabIndex = 20
        Me.btnHelp.TabStop = False
        '
        'btnAddNew
        '
        Me.btnAddNew.ImageOptions.Image = CType(resources.GetObject("btnAddNew.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAddNew.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnAddNew.Location = New System.Drawing.Point(499, 142)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(28, 23)
        Me.btnAddNew.TabIndex = 13
        '
        'lblSupportingDocs
        '
        Me.lblSupportingDocs.Location = New System.Drawing.Point(7, 152)
        Me.lblSupportingDocs.Name = "lblSupportingDocs"
        Me.lblSupportingDocs.Size = New System.Drawing.Size(108, 13)
        Me.lblSupportingDocs.TabIndex = 12
        Me.lblSupportingDocs.Text = "Supporting Documents"
        '
        'gcSupportingDocs
        '
        Me.gcSupportingDocs.Location = New System.Drawing.Point(6, 167)
        Me.gcSupportingDocs.MainView = Me.gvSupportingDocs
        Me.gcSupportingDocs.Name = "gcSupportingDocs"
        Me.gcSupportingDocs.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.btnBrowseFiles, Me.txtFilepath, Me.cboDocType, Me.btnAdd, Me.btnDelete})
        Me.gcSupportingDocs.Size = New System.Drawing.Size(521, 93)
        Me.gcSupportingDocs.TabIndex = 12
        Me.gcSupportingDocs.TabStop = False
        Me.gcSupportingDocs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSupportingDocs})
        '
        'gvSupportingDocs
        '
        Me.gvSupportingDocs.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colDocType, Me.colFilename, Me.colDelete})
        Me.gvSupportingDocs.GridControl = Me.gcSupportingDocs
        Me.gvSupportingDocs.Name = "gvSupportingDocs"
        Me.gvSupportingDocs.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvSupportingDocs.OptionsView.ShowGroupPanel = False
        '
        'colDocType
        '
        Me.colDocType.ColumnEdit = Me.cboDocType
        Me.colDocType.FieldName = "DocType"
        Me.colDocType.Name = "colDocType"
        Me.colDocType.OptionsColumn.AllowEdit = False
        Me.colDocType.Visible = True
        Me.colDocType.VisibleIndex = 0
        '
        'cboDocType
        '
        Me.cboDocType.AutoHeight = False
        Me.cboDocType.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDocType.Name = "cboDocType"
        '
        'colFilename
        '
        Me.colFilename.Caption = "Filename"
        Me.colFilename.ColumnEdit = Me.txtFilepath
        Me.colFilename.FieldName = "Name"
        Me.colFilename.Name = "colFilename"
        Me.colFilename.OptionsColumn.AllowEdit = False
        Me.colFilename.Visible = True
        Me.colFilename.VisibleIndex = 1
        Me.colFilename.Width = 297
        '
        'txtFilepath
        '
        Me.txtFilepath.AutoHeight = False
        Me.txtFilepath.Name = "txtFilepath"
        '
        'colDelete
        '
        Me.colDelete.ColumnEdit = Me.btnDelete
        Me.colDelete.Name = "colDelete"
        Me.colDelete.Visible = True
        Me.colDelete.VisibleIndex = 2
        '
        'btnDelete
        '
        Me.btnDelete.AutoHeight = False
        Me.btnDelete.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'btnBrowseFiles
        '
        Me.btnBrowseFiles.AutoHeight = False
        EditorButtonImageOptions1.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnBrowseFiles.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "Browse...", -1, True, True, False, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
        Me.btnBrowseFiles.Name = "btnBrowseFiles"
        Me.btnBrowseFiles.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'btnAdd
        '
        Me.btnAdd.AutoHeight = False
        Me.btnAdd.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Plus)})
        Me.btnAdd.Name = "btnAdd"
        '
        'hyperlinkControlViewCertText
        '
        Me.hyperlinkControlViewCertText.Location = New System.Drawing.Point(242, 566)
        Me.hyperlinkControlViewCertText.Name = "hyperlinkControlViewCertText"
        Me.hyperlinkControlViewCertText.Size = New System.Drawing.Size(108, 13)
        Me.hyperlinkControlViewCertText.TabIndex = 19
        Me.hyperlinkControlViewCertText.Text = "View Certification Text"
        '
        'lblRequired
        '
        Me.lblRequired.Location = New System.Drawing.Point(12, 547)
        Me.lblRequired.Name = "lblRequired"
        Me.lblRequired.Size = New System.Drawing.Size(52, 13)
        Me.lblRequired.TabIndex = 20
        Me.lblRequired.Text = "* Required"
        '
        'lblSometimesRequired
        '
        Me.lblSometimesRequired.Location = New System.Drawing.Point(12, 566)
        Me.lblSometimesRequired.Name = "lblSometimesRequired"
        Me.lblSometimesRequired.Size = New System.Drawing.Size(195, 13)
        Me.lblSometimesRequired.TabIndex = 21
        Me.lblSometimesRequired.Text = "** Short name OR legal name is required"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(472, 556)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 22
        Me.btnCancel.Text = "Cancel"
        '
        'frmRequestNewBankAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(554, 589)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblSometimesRequired)
        Me.Controls.Add(Me.lblRequired)
        Me.Controls.Add(Me.hyperlinkControlViewCertText)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.btnSave)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRequestNewBankAccount"
        Me.Text = "Request New Bank Account"
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSetupACH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSetupLockbox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.txtRequestorEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRequestorName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeneficialOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAssociationId.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShortName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLegalName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.lupAccountTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.txtDebitRoutingNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDebitAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcSupportingDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSupportingDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDocType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilepath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBrowseFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAmount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkSetupACH As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSetupLockbox As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblAmount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblAccountType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTitle As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblTin As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblShortName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblLegalName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTin As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtShortName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLegalName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAssociationId As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAssociationId As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblBeneficialOwner As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBeneficialOwner As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gcSupportingDocs As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvSupportingDocs As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colFilename As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnBrowseFiles As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents txtFilepath As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents colDocType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cboDocType As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents lblSupportingDocs As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnAdd As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents colDelete As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnDelete As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents btnAddNew As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtDebitRoutingNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDebitAccountNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRequestorEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRequestorName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDebitRoutingNumber As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDebitAccountNumber As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblRequestorEmail As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblRequestorName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents hyperlinkControlViewCertText As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents lblAssociationInfoMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnBeneficialOwnerInfo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnHelp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblRequired As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSometimesRequired As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnDebitAccountInfo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEditDebitAccount As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lupAccountTypes As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
