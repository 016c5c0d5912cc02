<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCheckedlistItem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCheckedlistItem))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkNotifyBoard = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNotifyMgmtCo = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNotifyHO = New DevExpress.XtraEditors.CheckEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlTemplate = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbTemplates = New ControlsLib.BMComboBox()
        Me.pnlDocument = New System.Windows.Forms.Panel()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbDocuments = New ControlsLib.BMComboBox()
        Me.pnlFees = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFeeAmount = New ControlsLib.DecimalTextBox()
        Me.cmbFeeTypes = New ControlsLib.BMComboBox()
        Me.pnlSubmitDoc = New System.Windows.Forms.Panel()
        Me.txtRequirement = New ControlsLib.BMMultiLineTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlBoard = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbBoardApprovalOptions = New ControlsLib.BMComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudApproverCount = New DevExpress.XtraEditors.SpinEdit()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.chkPriorRequired = New DevExpress.XtraEditors.CheckEdit()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConfigureTypes = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbStepTypes = New ControlsLib.BMComboBox()
        Me.txtLongDescription = New ControlsLib.BMMultiLineTextBox()
        Me.txtStepName = New ControlsLib.DJTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tabTemplates = New DevExpress.XtraTab.XtraTabControl()
        Me.tabHomeHowner = New DevExpress.XtraTab.XtraTabPage()
        Me.rchArchitecturalNoteHomeOwner = New ControlsLib.BMRichText()
        Me.lstArchFieldCodesHomeOwner = New DevExpress.XtraEditors.ListBoxControl()
        Me.lblArchitecturalNote = New System.Windows.Forms.Label()
        Me.lblArchFieldCodes = New System.Windows.Forms.Label()
        Me.tabArchCommittee = New DevExpress.XtraTab.XtraTabPage()
        Me.rchArchitecturalNoteCommittee = New ControlsLib.BMRichText()
        Me.lstArchFieldCodesCommittee = New DevExpress.XtraEditors.ListBoxControl()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.SeparatorControl1 = New DevExpress.XtraEditors.SeparatorControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rgStepResponsibility = New DevExpress.XtraEditors.RadioGroup()
        CType(Me.chkNotifyBoard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNotifyMgmtCo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNotifyHO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTemplate.SuspendLayout()
        CType(Me.cmbTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocument.SuspendLayout()
        CType(Me.cmbDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDocuments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFees.SuspendLayout()
        CType(Me.txtFeeAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFeeTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFeeTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSubmitDoc.SuspendLayout()
        CType(Me.txtRequirement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBoard.SuspendLayout()
        CType(Me.cmbBoardApprovalOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBoardApprovalOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudApproverCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPriorRequired.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStepTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStepTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLongDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStepName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTemplates.SuspendLayout()
        Me.tabHomeHowner.SuspendLayout()
        CType(Me.lstArchFieldCodesHomeOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabArchCommittee.SuspendLayout()
        CType(Me.lstArchFieldCodesCommittee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SeparatorControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgStepResponsibility.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 115)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Long Description"
        '
        'chkNotifyBoard
        '
        Me.chkNotifyBoard.Location = New System.Drawing.Point(12, 296)
        Me.chkNotifyBoard.Name = "chkNotifyBoard"
        Me.chkNotifyBoard.Properties.Caption = "Notify Architectural Committee After Completion"
        Me.chkNotifyBoard.Size = New System.Drawing.Size(257, 20)
        Me.chkNotifyBoard.TabIndex = 4
        '
        'chkNotifyMgmtCo
        '
        Me.chkNotifyMgmtCo.Location = New System.Drawing.Point(12, 234)
        Me.chkNotifyMgmtCo.Name = "chkNotifyMgmtCo"
        Me.chkNotifyMgmtCo.Properties.Caption = "Notify Management Company After Completion"
        Me.chkNotifyMgmtCo.Size = New System.Drawing.Size(252, 20)
        Me.chkNotifyMgmtCo.TabIndex = 5
        '
        'chkNotifyHO
        '
        Me.chkNotifyHO.Location = New System.Drawing.Point(12, 273)
        Me.chkNotifyHO.Name = "chkNotifyHO"
        Me.chkNotifyHO.Properties.Caption = "Notify Homeowner After Completion"
        Me.chkNotifyHO.Size = New System.Drawing.Size(199, 20)
        Me.chkNotifyHO.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Step Type"
        '
        'pnlTemplate
        '
        Me.pnlTemplate.Controls.Add(Me.Label8)
        Me.pnlTemplate.Controls.Add(Me.cmbTemplates)
        Me.pnlTemplate.Location = New System.Drawing.Point(12, 340)
        Me.pnlTemplate.Name = "pnlTemplate"
        Me.pnlTemplate.Size = New System.Drawing.Size(356, 66)
        Me.pnlTemplate.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(-3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(127, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Selected Letter Template"
        '
        'cmbTemplates
        '
        Me.cmbTemplates.AutoCompleteCustomSource = CType(resources.GetObject("cmbTemplates.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cmbTemplates.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbTemplates.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbTemplates.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbTemplates.DropDownWidth = 0
        Me.cmbTemplates.DroppedDown = False
        Me.cmbTemplates.FormattingEnabled = False
        Me.cmbTemplates.Location = New System.Drawing.Point(1, 16)
        Me.cmbTemplates.MaxDropDownItems = 7
        Me.cmbTemplates.Name = "cmbTemplates"
        Me.cmbTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTemplates.Size = New System.Drawing.Size(208, 20)
        Me.cmbTemplates.Sorted = False
        Me.cmbTemplates.TabIndex = 15
        '
        'pnlDocument
        '
        Me.pnlDocument.Controls.Add(Me.SimpleButton1)
        Me.pnlDocument.Controls.Add(Me.Label9)
        Me.pnlDocument.Controls.Add(Me.cmbDocuments)
        Me.pnlDocument.Location = New System.Drawing.Point(12, 340)
        Me.pnlDocument.Name = "pnlDocument"
        Me.pnlDocument.Size = New System.Drawing.Size(356, 58)
        Me.pnlDocument.TabIndex = 20
        '
        'SimpleButton1
        '
        Me.SimpleButton1.ImageOptions.Image = CType(resources.GetObject("SimpleButton1.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton1.Location = New System.Drawing.Point(300, 16)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(21, 21)
        Me.SimpleButton1.TabIndex = 21
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(-1, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Selected Document"
        '
        'cmbDocuments
        '
        Me.cmbDocuments.AutoCompleteCustomSource = CType(resources.GetObject("cmbDocuments.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cmbDocuments.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbDocuments.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbDocuments.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbDocuments.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbDocuments.DropDownWidth = 0
        Me.cmbDocuments.DroppedDown = False
        Me.cmbDocuments.FormattingEnabled = False
        Me.cmbDocuments.Location = New System.Drawing.Point(3, 16)
        Me.cmbDocuments.MaxDropDownItems = 7
        Me.cmbDocuments.Name = "cmbDocuments"
        Me.cmbDocuments.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDocuments.Size = New System.Drawing.Size(291, 20)
        Me.cmbDocuments.Sorted = False
        Me.cmbDocuments.TabIndex = 15
        '
        'pnlFees
        '
        Me.pnlFees.Controls.Add(Me.Label5)
        Me.pnlFees.Controls.Add(Me.Label4)
        Me.pnlFees.Controls.Add(Me.txtFeeAmount)
        Me.pnlFees.Controls.Add(Me.cmbFeeTypes)
        Me.pnlFees.Location = New System.Drawing.Point(12, 340)
        Me.pnlFees.Name = "pnlFees"
        Me.pnlFees.Size = New System.Drawing.Size(356, 58)
        Me.pnlFees.TabIndex = 21
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(-2, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Fee Type:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(-2, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Fee Amount:"
        '
        'txtFeeAmount
        '
        Me.txtFeeAmount.AcceptsReturn = False
        Me.txtFeeAmount.AllowNegative = False
        Me.txtFeeAmount.AutoCompleteCustomSource = Nothing
        Me.txtFeeAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFeeAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFeeAmount.Location = New System.Drawing.Point(71, 3)
        Me.txtFeeAmount.MaximumDecimalPlaces = Integer.MaxValue
        Me.txtFeeAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFeeAmount.Name = "txtFeeAmount"
        Me.txtFeeAmount.PasswordChar = ""
        Me.txtFeeAmount.ShortCutsEnabled = False
        Me.txtFeeAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtFeeAmount.TabIndex = 16
        Me.txtFeeAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbFeeTypes
        '
        Me.cmbFeeTypes.AutoCompleteCustomSource = CType(resources.GetObject("cmbFeeTypes.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cmbFeeTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbFeeTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbFeeTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbFeeTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbFeeTypes.DropDownWidth = 0
        Me.cmbFeeTypes.DroppedDown = False
        Me.cmbFeeTypes.FormattingEnabled = False
        Me.cmbFeeTypes.Location = New System.Drawing.Point(71, 30)
        Me.cmbFeeTypes.MaxDropDownItems = 7
        Me.cmbFeeTypes.Name = "cmbFeeTypes"
        Me.cmbFeeTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFeeTypes.Size = New System.Drawing.Size(208, 20)
        Me.cmbFeeTypes.Sorted = False
        Me.cmbFeeTypes.TabIndex = 15
        '
        'pnlSubmitDoc
        '
        Me.pnlSubmitDoc.Controls.Add(Me.txtRequirement)
        Me.pnlSubmitDoc.Controls.Add(Me.Label7)
        Me.pnlSubmitDoc.Location = New System.Drawing.Point(12, 340)
        Me.pnlSubmitDoc.Name = "pnlSubmitDoc"
        Me.pnlSubmitDoc.Size = New System.Drawing.Size(356, 91)
        Me.pnlSubmitDoc.TabIndex = 22
        '
        'txtRequirement
        '
        Me.txtRequirement.AcceptsReturn = True
        Me.txtRequirement.AcceptsTab = False
        Me.txtRequirement.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRequirement.Location = New System.Drawing.Point(0, 20)
        Me.txtRequirement.MultiLine = True
        Me.txtRequirement.Name = "txtRequirement"
        Me.txtRequirement.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtRequirement.Size = New System.Drawing.Size(356, 46)
        Me.txtRequirement.TabIndex = 21
        Me.txtRequirement.WordWrap = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(-3, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Requirement:"
        '
        'pnlBoard
        '
        Me.pnlBoard.Controls.Add(Me.Label10)
        Me.pnlBoard.Controls.Add(Me.cmbBoardApprovalOptions)
        Me.pnlBoard.Controls.Add(Me.Label6)
        Me.pnlBoard.Controls.Add(Me.nudApproverCount)
        Me.pnlBoard.Location = New System.Drawing.Point(12, 340)
        Me.pnlBoard.Name = "pnlBoard"
        Me.pnlBoard.Size = New System.Drawing.Size(356, 130)
        Me.pnlBoard.TabIndex = 23
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(0, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(116, 13)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Authorized Approvers:"
        '
        'cmbBoardApprovalOptions
        '
        Me.cmbBoardApprovalOptions.AutoCompleteCustomSource = CType(resources.GetObject("cmbBoardApprovalOptions.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cmbBoardApprovalOptions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbBoardApprovalOptions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbBoardApprovalOptions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbBoardApprovalOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbBoardApprovalOptions.DropDownWidth = 0
        Me.cmbBoardApprovalOptions.DroppedDown = False
        Me.cmbBoardApprovalOptions.FormattingEnabled = False
        Me.cmbBoardApprovalOptions.Location = New System.Drawing.Point(2, 64)
        Me.cmbBoardApprovalOptions.MaxDropDownItems = 7
        Me.cmbBoardApprovalOptions.Name = "cmbBoardApprovalOptions"
        Me.cmbBoardApprovalOptions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBoardApprovalOptions.Size = New System.Drawing.Size(232, 20)
        Me.cmbBoardApprovalOptions.Sorted = False
        Me.cmbBoardApprovalOptions.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(-3, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Required Number of Approvers:"
        '
        'nudApproverCount
        '
        Me.nudApproverCount.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudApproverCount.Location = New System.Drawing.Point(3, 23)
        Me.nudApproverCount.Name = "nudApproverCount"
        Me.nudApproverCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudApproverCount.Size = New System.Drawing.Size(51, 20)
        Me.nudApproverCount.TabIndex = 0
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Nothing
        Me.barDockControlTop.Size = New System.Drawing.Size(983, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Nothing
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 582)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(983, 0)
        Me.barDockControlRight.Manager = Nothing
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 582)
        '
        'chkPriorRequired
        '
        Me.chkPriorRequired.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPriorRequired.Location = New System.Drawing.Point(853, 9)
        Me.chkPriorRequired.Name = "chkPriorRequired"
        Me.chkPriorRequired.Properties.Caption = "Requires Prior Step"
        Me.chkPriorRequired.Size = New System.Drawing.Size(118, 20)
        Me.chkPriorRequired.TabIndex = 27
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ImageOptions.Image = CType(resources.GetObject("btnCancel.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(897, 543)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ImageOptions.Image = CType(resources.GetObject("btnSave.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(815, 543)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 13
        Me.btnSave.Text = "Save"
        '
        'btnConfigureTypes
        '
        Me.btnConfigureTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfigureTypes.ImageOptions.Image = CType(resources.GetObject("btnConfigureTypes.ImageOptions.Image"), System.Drawing.Image)
        Me.btnConfigureTypes.Location = New System.Drawing.Point(762, 86)
        Me.btnConfigureTypes.Name = "btnConfigureTypes"
        Me.btnConfigureTypes.Size = New System.Drawing.Size(209, 27)
        Me.btnConfigureTypes.TabIndex = 34
        Me.btnConfigureTypes.Text = "Define Types to Apply this Step to"
        '
        'cmbStepTypes
        '
        Me.cmbStepTypes.AutoCompleteCustomSource = CType(resources.GetObject("cmbStepTypes.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cmbStepTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbStepTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbStepTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbStepTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbStepTypes.DropDownWidth = 0
        Me.cmbStepTypes.DroppedDown = False
        Me.cmbStepTypes.FormattingEnabled = False
        Me.cmbStepTypes.Location = New System.Drawing.Point(12, 90)
        Me.cmbStepTypes.MaxDropDownItems = 7
        Me.cmbStepTypes.Name = "cmbStepTypes"
        Me.cmbStepTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStepTypes.Size = New System.Drawing.Size(336, 20)
        Me.cmbStepTypes.Sorted = False
        Me.cmbStepTypes.TabIndex = 11
        '
        'txtLongDescription
        '
        Me.txtLongDescription.AcceptsReturn = True
        Me.txtLongDescription.AcceptsTab = False
        Me.txtLongDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLongDescription.Location = New System.Drawing.Point(12, 131)
        Me.txtLongDescription.MultiLine = True
        Me.txtLongDescription.Name = "txtLongDescription"
        Me.txtLongDescription.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtLongDescription.Size = New System.Drawing.Size(959, 73)
        Me.txtLongDescription.TabIndex = 1
        Me.txtLongDescription.WordWrap = False
        '
        'txtStepName
        '
        Me.txtStepName.AcceptsReturn = False
        Me.txtStepName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStepName.AutoCompleteCustomSource = Nothing
        Me.txtStepName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStepName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStepName.Location = New System.Drawing.Point(12, 50)
        Me.txtStepName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStepName.Name = "txtStepName"
        Me.txtStepName.PasswordChar = ""
        Me.txtStepName.ShortCutsEnabled = False
        Me.txtStepName.Size = New System.Drawing.Size(959, 20)
        Me.txtStepName.TabIndex = 0
        Me.txtStepName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(9, 218)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(119, 13)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Caliber Notifications"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(9, 257)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 13)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "Email Notifications"
        '
        'tabTemplates
        '
        Me.tabTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabTemplates.Location = New System.Drawing.Point(391, 210)
        Me.tabTemplates.Name = "tabTemplates"
        Me.tabTemplates.SelectedTabPage = Me.tabHomeHowner
        Me.tabTemplates.Size = New System.Drawing.Size(580, 313)
        Me.tabTemplates.TabIndex = 49
        Me.tabTemplates.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabHomeHowner, Me.tabArchCommittee})
        '
        'tabHomeHowner
        '
        Me.tabHomeHowner.Controls.Add(Me.rchArchitecturalNoteHomeOwner)
        Me.tabHomeHowner.Controls.Add(Me.lstArchFieldCodesHomeOwner)
        Me.tabHomeHowner.Controls.Add(Me.lblArchitecturalNote)
        Me.tabHomeHowner.Controls.Add(Me.lblArchFieldCodes)
        Me.tabHomeHowner.Name = "tabHomeHowner"
        Me.tabHomeHowner.Size = New System.Drawing.Size(578, 288)
        Me.tabHomeHowner.Text = "Homeowner Email Template"
        '
        'rchArchitecturalNoteHomeOwner
        '
        Me.rchArchitecturalNoteHomeOwner.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rchArchitecturalNoteHomeOwner.Location = New System.Drawing.Point(10, 33)
        Me.rchArchitecturalNoteHomeOwner.Name = "rchArchitecturalNoteHomeOwner"
        Me.rchArchitecturalNoteHomeOwner.Size = New System.Drawing.Size(406, 238)
        Me.rchArchitecturalNoteHomeOwner.TabIndex = 62
        '
        'lstArchFieldCodesHomeOwner
        '
        Me.lstArchFieldCodesHomeOwner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstArchFieldCodesHomeOwner.Location = New System.Drawing.Point(416, 33)
        Me.lstArchFieldCodesHomeOwner.Name = "lstArchFieldCodesHomeOwner"
        Me.lstArchFieldCodesHomeOwner.Size = New System.Drawing.Size(150, 239)
        Me.lstArchFieldCodesHomeOwner.TabIndex = 48
        '
        'lblArchitecturalNote
        '
        Me.lblArchitecturalNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblArchitecturalNote.AutoSize = True
        Me.lblArchitecturalNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArchitecturalNote.Location = New System.Drawing.Point(7, 13)
        Me.lblArchitecturalNote.Name = "lblArchitecturalNote"
        Me.lblArchitecturalNote.Size = New System.Drawing.Size(110, 13)
        Me.lblArchitecturalNote.TabIndex = 46
        Me.lblArchitecturalNote.Text = "Architectural Note"
        '
        'lblArchFieldCodes
        '
        Me.lblArchFieldCodes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblArchFieldCodes.AutoSize = True
        Me.lblArchFieldCodes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArchFieldCodes.Location = New System.Drawing.Point(419, 13)
        Me.lblArchFieldCodes.Name = "lblArchFieldCodes"
        Me.lblArchFieldCodes.Size = New System.Drawing.Size(147, 13)
        Me.lblArchFieldCodes.TabIndex = 45
        Me.lblArchFieldCodes.Text = "Architectural Field Codes"
        '
        'tabArchCommittee
        '
        Me.tabArchCommittee.Controls.Add(Me.rchArchitecturalNoteCommittee)
        Me.tabArchCommittee.Controls.Add(Me.lstArchFieldCodesCommittee)
        Me.tabArchCommittee.Controls.Add(Me.Label13)
        Me.tabArchCommittee.Controls.Add(Me.Label14)
        Me.tabArchCommittee.Name = "tabArchCommittee"
        Me.tabArchCommittee.Size = New System.Drawing.Size(578, 288)
        Me.tabArchCommittee.Text = "Architectural Commitee Email Template"
        '
        'rchArchitecturalNoteCommittee
        '
        Me.rchArchitecturalNoteCommittee.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rchArchitecturalNoteCommittee.Location = New System.Drawing.Point(10, 33)
        Me.rchArchitecturalNoteCommittee.Name = "rchArchitecturalNoteCommittee"
        Me.rchArchitecturalNoteCommittee.Size = New System.Drawing.Size(406, 238)
        Me.rchArchitecturalNoteCommittee.TabIndex = 63
        '
        'lstArchFieldCodesCommittee
        '
        Me.lstArchFieldCodesCommittee.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstArchFieldCodesCommittee.Location = New System.Drawing.Point(416, 33)
        Me.lstArchFieldCodesCommittee.Name = "lstArchFieldCodesCommittee"
        Me.lstArchFieldCodesCommittee.Size = New System.Drawing.Size(150, 238)
        Me.lstArchFieldCodesCommittee.TabIndex = 52
        '
        'Label13
        '
        Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(7, 13)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 13)
        Me.Label13.TabIndex = 50
        Me.Label13.Text = "Architectural Note"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(419, 13)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(147, 13)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = "Architectural Field Codes"
        '
        'SeparatorControl1
        '
        Me.SeparatorControl1.Location = New System.Drawing.Point(12, 313)
        Me.SeparatorControl1.Name = "SeparatorControl1"
        Me.SeparatorControl1.Size = New System.Drawing.Size(356, 23)
        Me.SeparatorControl1.TabIndex = 53
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Display Text/Status Text"
        '
        'rgStepResponsibility
        '
        Me.rgStepResponsibility.Location = New System.Drawing.Point(6, 5)
        Me.rgStepResponsibility.Name = "rgStepResponsibility"
        Me.rgStepResponsibility.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgStepResponsibility.Properties.Appearance.Options.UseBackColor = True
        Me.rgStepResponsibility.Properties.Appearance.Options.UseTextOptions = True
        Me.rgStepResponsibility.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.rgStepResponsibility.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgStepResponsibility.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, " Management Company Step"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, " Board Step"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, " Homeowner Step")})
        Me.rgStepResponsibility.Properties.ItemsLayout = DevExpress.XtraEditors.RadioGroupItemsLayout.Flow
        Me.rgStepResponsibility.Size = New System.Drawing.Size(440, 26)
        Me.rgStepResponsibility.TabIndex = 29
        '
        'frmCheckedlistItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(983, 582)
        Me.Controls.Add(Me.SeparatorControl1)
        Me.Controls.Add(Me.tabTemplates)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btnConfigureTypes)
        Me.Controls.Add(Me.rgStepResponsibility)
        Me.Controls.Add(Me.chkPriorRequired)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbStepTypes)
        Me.Controls.Add(Me.chkNotifyHO)
        Me.Controls.Add(Me.chkNotifyMgmtCo)
        Me.Controls.Add(Me.chkNotifyBoard)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLongDescription)
        Me.Controls.Add(Me.txtStepName)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.pnlTemplate)
        Me.Controls.Add(Me.pnlBoard)
        Me.Controls.Add(Me.pnlSubmitDoc)
        Me.Controls.Add(Me.pnlDocument)
        Me.Controls.Add(Me.pnlFees)
        Me.IconOptions.Icon = CType(resources.GetObject("frmCheckedlistItem.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmCheckedlistItem"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Architectural Step"
        CType(Me.chkNotifyBoard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNotifyMgmtCo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNotifyHO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTemplate.ResumeLayout(False)
        Me.pnlTemplate.PerformLayout()
        CType(Me.cmbTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocument.ResumeLayout(False)
        Me.pnlDocument.PerformLayout()
        CType(Me.cmbDocuments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFees.ResumeLayout(False)
        Me.pnlFees.PerformLayout()
        CType(Me.txtFeeAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFeeTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFeeTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSubmitDoc.ResumeLayout(False)
        Me.pnlSubmitDoc.PerformLayout()
        CType(Me.txtRequirement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBoard.ResumeLayout(False)
        Me.pnlBoard.PerformLayout()
        CType(Me.cmbBoardApprovalOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBoardApprovalOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudApproverCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPriorRequired.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStepTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStepTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLongDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStepName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTemplates.ResumeLayout(False)
        Me.tabHomeHowner.ResumeLayout(False)
        Me.tabHomeHowner.PerformLayout()
        CType(Me.lstArchFieldCodesHomeOwner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabArchCommittee.ResumeLayout(False)
        Me.tabArchCommittee.PerformLayout()
        CType(Me.lstArchFieldCodesCommittee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeparatorControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgStepResponsibility.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtStepName As ControlsLib.DJTextBox
    Friend WithEvents txtLongDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkNotifyBoard As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotifyMgmtCo As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotifyHO As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbStepTypes As ControlsLib.BMComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbTemplates As ControlsLib.BMComboBox
    Friend WithEvents pnlTemplate As System.Windows.Forms.Panel
    Friend WithEvents pnlDocument As System.Windows.Forms.Panel
    Friend WithEvents cmbDocuments As ControlsLib.BMComboBox
    Friend WithEvents pnlFees As System.Windows.Forms.Panel
    Friend WithEvents cmbFeeTypes As ControlsLib.BMComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFeeAmount As ControlsLib.DecimalTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlSubmitDoc As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlBoard As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nudApproverCount As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkPriorRequired As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnConfigureTypes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbBoardApprovalOptions As ControlsLib.BMComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtRequirement As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tabTemplates As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabHomeHowner As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblArchitecturalNote As System.Windows.Forms.Label
    Friend WithEvents lblArchFieldCodes As System.Windows.Forms.Label
    Friend WithEvents tabArchCommittee As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lstArchFieldCodesHomeOwner As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lstArchFieldCodesCommittee As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents SeparatorControl1 As DevExpress.XtraEditors.SeparatorControl
    Friend WithEvents rgStepResponsibility As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rchArchitecturalNoteHomeOwner As ControlsLib.BMRichText
    Friend WithEvents rchArchitecturalNoteCommittee As ControlsLib.BMRichText
End Class
