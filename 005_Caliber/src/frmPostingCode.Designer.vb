<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPostingCode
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPostingCode))
		Me.Label6 = New System.Windows.Forms.Label()
		Me.chkACH = New ControlsLib.TGCheckBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.txtDescriptionOfUse = New ControlsLib.BMMultiLineTextBox()
		Me.cboTypes = New ControlsLib.BMComboBox()
		Me.cboCredit = New ControlsLib.BMComboBox()
		Me.cboDebit = New ControlsLib.BMComboBox()
		Me.cboCostCenters = New ControlsLib.BMComboBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.txtCode = New ControlsLib.DJTextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.btnSave = New ControlsLib.DJButton()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.btnCancel = New ControlsLib.DJButton()
		Me.txtLineItemDescription = New ControlsLib.DJTextBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.chkLockBoxEligible = New ControlsLib.TGCheckBox()
		Me.txtLockboxCode = New ControlsLib.DJTextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.chkAutoApply = New ControlsLib.TGCheckBox()
		Me.chkRentsPostingCode = New ControlsLib.TGCheckBox()
		Me.chkRentsReceived = New ControlsLib.TGCheckBox()
		Me.chkPaymentGateway = New ControlsLib.TGCheckBox()
		Me.pbHelp = New System.Windows.Forms.PictureBox()
		Me.chkAvoidApTransactions = New ControlsLib.TGCheckBox()
		CType(Me.chkACH, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDescriptionOfUse.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboTypes, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboCredit, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboCredit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboDebit, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboDebit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboCostCenters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtLineItemDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkLockBoxEligible, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkLockBoxEligible.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtLockboxCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkAutoApply, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkAutoApply.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkRentsPostingCode, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkRentsPostingCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkRentsReceived, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkRentsReceived.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkPaymentGateway, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkPaymentGateway.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkAvoidApTransactions, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkAvoidApTransactions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label6
		'
		Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Location = New System.Drawing.Point(308, 6)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(69, 13)
		Me.Label6.TabIndex = 24
		Me.Label6.Text = "Cost Center:"
		'
		'chkACH
		'
		Me.chkACH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkACH.AutoCheck = False
		Me.chkACH.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkACH.Location = New System.Drawing.Point(11, 339)
		Me.chkACH.Name = "chkACH"
		Me.chkACH.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkACH.Properties.Appearance.Options.UseBackColor = True
		Me.chkACH.Properties.Appearance.Options.UseTextOptions = True
		Me.chkACH.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkACH.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
		Me.chkACH.Properties.AutoHeight = False
		Me.chkACH.Properties.Caption = "Allow ACH"
		Me.chkACH.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkACH.Size = New System.Drawing.Size(80, 17)
		Me.chkACH.TabIndex = 9
		Me.chkACH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkACH.UseVisualStyleBackColor = False
		'
		'Label5
		'
		Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Location = New System.Drawing.Point(6, 268)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(82, 13)
		Me.Label5.TabIndex = 22
		Me.Label5.Text = "Credit Account:"
		'
		'Label4
		'
		Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Location = New System.Drawing.Point(6, 217)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(78, 13)
		Me.Label4.TabIndex = 20
		Me.Label4.Text = "Debit Account:"
		'
		'txtDescriptionOfUse
		'
		Me.txtDescriptionOfUse.AcceptsReturn = True
		Me.txtDescriptionOfUse.AcceptsTab = False
		Me.txtDescriptionOfUse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtDescriptionOfUse.Location = New System.Drawing.Point(9, 123)
		Me.txtDescriptionOfUse.MultiLine = True
		Me.txtDescriptionOfUse.Name = "txtDescriptionOfUse"
		Me.txtDescriptionOfUse.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtDescriptionOfUse.Size = New System.Drawing.Size(436, 67)
		Me.txtDescriptionOfUse.TabIndex = 5
		Me.txtDescriptionOfUse.WordWrap = False
		'
		'cboTypes
		'
		Me.cboTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboTypes.AutoCompleteCustomSource = CType(resources.GetObject("cboTypes.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
		Me.cboTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.cboTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.cboTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
		Me.cboTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboTypes.DropDownWidth = 0
		Me.cboTypes.DroppedDown = False
		Me.cboTypes.FormattingEnabled = False
		Me.cboTypes.Items.AddRange(New Object() {"Charge", "Credit"})
		Me.cboTypes.Location = New System.Drawing.Point(213, 22)
		Me.cboTypes.MaxDropDownItems = 7
		Me.cboTypes.Name = "cboTypes"
		Me.cboTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.cboTypes.Size = New System.Drawing.Size(92, 20)
		Me.cboTypes.Sorted = False
		Me.cboTypes.TabIndex = 2
		'
		'cboCredit
		'
		Me.cboCredit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboCredit.AutoCompleteCustomSource = CType(resources.GetObject("cboCredit.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
		Me.cboCredit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.cboCredit.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.cboCredit.DrawMode = System.Windows.Forms.DrawMode.Normal
		Me.cboCredit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
		Me.cboCredit.DropDownWidth = 0
		Me.cboCredit.DroppedDown = False
		Me.cboCredit.FormattingEnabled = False
		Me.cboCredit.Items.AddRange(New Object() {"Charge", "Payment"})
		Me.cboCredit.Location = New System.Drawing.Point(9, 286)
		Me.cboCredit.Margin = New System.Windows.Forms.Padding(4)
		Me.cboCredit.MaxDropDownItems = 7
		Me.cboCredit.Name = "cboCredit"
		Me.cboCredit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.cboCredit.Size = New System.Drawing.Size(432, 20)
		Me.cboCredit.Sorted = False
		Me.cboCredit.TabIndex = 7
		'
		'cboDebit
		'
		Me.cboDebit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboDebit.AutoCompleteCustomSource = CType(resources.GetObject("cboDebit.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
		Me.cboDebit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.cboDebit.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.cboDebit.DrawMode = System.Windows.Forms.DrawMode.Normal
		Me.cboDebit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
		Me.cboDebit.DropDownWidth = 0
		Me.cboDebit.DroppedDown = False
		Me.cboDebit.FormattingEnabled = False
		Me.cboDebit.Items.AddRange(New Object() {"Charge", "Payment"})
		Me.cboDebit.Location = New System.Drawing.Point(9, 234)
		Me.cboDebit.Margin = New System.Windows.Forms.Padding(4)
		Me.cboDebit.MaxDropDownItems = 7
		Me.cboDebit.Name = "cboDebit"
		Me.cboDebit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.cboDebit.Size = New System.Drawing.Size(432, 20)
		Me.cboDebit.Sorted = False
		Me.cboDebit.TabIndex = 6
		'
		'cboCostCenters
		'
		Me.cboCostCenters.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboCostCenters.AutoCompleteCustomSource = CType(resources.GetObject("cboCostCenters.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
		Me.cboCostCenters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.cboCostCenters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.cboCostCenters.DrawMode = System.Windows.Forms.DrawMode.Normal
		Me.cboCostCenters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboCostCenters.DropDownWidth = 0
		Me.cboCostCenters.DroppedDown = False
		Me.cboCostCenters.FormattingEnabled = False
		Me.cboCostCenters.Location = New System.Drawing.Point(311, 24)
		Me.cboCostCenters.Margin = New System.Windows.Forms.Padding(4)
		Me.cboCostCenters.MaxDropDownItems = 7
		Me.cboCostCenters.Name = "cboCostCenters"
		Me.cboCostCenters.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.cboCostCenters.Size = New System.Drawing.Size(134, 20)
		Me.cboCostCenters.Sorted = False
		Me.cboCostCenters.TabIndex = 3
		'
		'Label3
		'
		Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Location = New System.Drawing.Point(210, 6)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(35, 13)
		Me.Label3.TabIndex = 16
		Me.Label3.Text = "Type:"
		'
		'txtCode
		'
		Me.txtCode.AcceptsReturn = False
		Me.txtCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtCode.AutoCompleteCustomSource = Nothing
		Me.txtCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.txtCode.Location = New System.Drawing.Point(9, 22)
		Me.txtCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtCode.Name = "txtCode"
		Me.txtCode.PasswordChar = ""
		Me.txtCode.ShortCutsEnabled = False
		Me.txtCode.Size = New System.Drawing.Size(198, 20)
		Me.txtCode.TabIndex = 1
		Me.txtCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Location = New System.Drawing.Point(6, 107)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(145, 13)
		Me.Label2.TabIndex = 14
		Me.Label2.Text = "Description of Use (internal):"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Location = New System.Drawing.Point(6, 6)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(36, 13)
		Me.Label1.TabIndex = 13
		Me.Label1.Text = "Code:"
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
		Me.btnSave.Location = New System.Drawing.Point(294, 430)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(74, 27)
		Me.btnSave.TabIndex = 12
		Me.btnSave.Text = " Save"
		Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnSave.UseVisualStyleBackColor = False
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
		Me.btnCancel.Location = New System.Drawing.Point(374, 430)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(74, 27)
		Me.btnCancel.TabIndex = 13
		Me.btnCancel.Text = " Cancel"
		Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'txtLineItemDescription
		'
		Me.txtLineItemDescription.AcceptsReturn = False
		Me.txtLineItemDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtLineItemDescription.AutoCompleteCustomSource = Nothing
		Me.txtLineItemDescription.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtLineItemDescription.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.txtLineItemDescription.Location = New System.Drawing.Point(9, 73)
		Me.txtLineItemDescription.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtLineItemDescription.Name = "txtLineItemDescription"
		Me.txtLineItemDescription.PasswordChar = ""
		Me.txtLineItemDescription.ShortCutsEnabled = False
		Me.txtLineItemDescription.Size = New System.Drawing.Size(436, 20)
		Me.txtLineItemDescription.TabIndex = 4
		Me.txtLineItemDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Location = New System.Drawing.Point(6, 57)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(217, 13)
		Me.Label7.TabIndex = 26
		Me.Label7.Text = "Line Item Description (on statements, etc.):"
		'
		'chkLockBoxEligible
		'
		Me.chkLockBoxEligible.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkLockBoxEligible.AutoCheck = False
		Me.chkLockBoxEligible.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkLockBoxEligible.Enabled = False
		Me.chkLockBoxEligible.Location = New System.Drawing.Point(11, 362)
		Me.chkLockBoxEligible.Name = "chkLockBoxEligible"
		Me.chkLockBoxEligible.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkLockBoxEligible.Properties.Appearance.Options.UseBackColor = True
		Me.chkLockBoxEligible.Properties.Appearance.Options.UseTextOptions = True
		Me.chkLockBoxEligible.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkLockBoxEligible.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
		Me.chkLockBoxEligible.Properties.AutoHeight = False
		Me.chkLockBoxEligible.Properties.Caption = "Allow for Lockbox"
		Me.chkLockBoxEligible.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkLockBoxEligible.Size = New System.Drawing.Size(118, 17)
		Me.chkLockBoxEligible.TabIndex = 10
		Me.chkLockBoxEligible.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkLockBoxEligible.UseVisualStyleBackColor = False
		'
		'txtLockboxCode
		'
		Me.txtLockboxCode.AcceptsReturn = False
		Me.txtLockboxCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtLockboxCode.AutoCompleteCustomSource = Nothing
		Me.txtLockboxCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtLockboxCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.txtLockboxCode.Enabled = False
		Me.txtLockboxCode.Location = New System.Drawing.Point(112, 418)
		Me.txtLockboxCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtLockboxCode.Name = "txtLockboxCode"
		Me.txtLockboxCode.PasswordChar = ""
		Me.txtLockboxCode.ShortCutsEnabled = False
		Me.txtLockboxCode.Size = New System.Drawing.Size(84, 20)
		Me.txtLockboxCode.TabIndex = 11
		Me.txtLockboxCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		'
		'Label8
		'
		Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label8.AutoSize = True
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Location = New System.Drawing.Point(28, 421)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(78, 13)
		Me.Label8.TabIndex = 29
		Me.Label8.Text = "Lockbox Code:"
		'
		'chkAutoApply
		'
		Me.chkAutoApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkAutoApply.AutoCheck = False
		Me.chkAutoApply.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkAutoApply.Location = New System.Drawing.Point(11, 316)
		Me.chkAutoApply.Name = "chkAutoApply"
		Me.chkAutoApply.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkAutoApply.Properties.Appearance.Options.UseBackColor = True
		Me.chkAutoApply.Properties.Appearance.Options.UseTextOptions = True
		Me.chkAutoApply.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkAutoApply.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
		Me.chkAutoApply.Properties.AutoHeight = False
		Me.chkAutoApply.Properties.Caption = "Allow Auto Application of Payments"
		Me.chkAutoApply.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkAutoApply.Size = New System.Drawing.Size(210, 17)
		Me.chkAutoApply.TabIndex = 8
		Me.chkAutoApply.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkAutoApply.UseVisualStyleBackColor = False
		'
		'chkRentsPostingCode
		'
		Me.chkRentsPostingCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.chkRentsPostingCode.AutoCheck = False
		Me.chkRentsPostingCode.CheckAlign = System.Drawing.ContentAlignment.TopLeft
		Me.chkRentsPostingCode.Location = New System.Drawing.Point(225, 313)
		Me.chkRentsPostingCode.Name = "chkRentsPostingCode"
		Me.chkRentsPostingCode.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkRentsPostingCode.Properties.Appearance.Options.UseBackColor = True
		Me.chkRentsPostingCode.Properties.Appearance.Options.UseTextOptions = True
		Me.chkRentsPostingCode.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkRentsPostingCode.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
		Me.chkRentsPostingCode.Properties.AutoHeight = False
		Me.chkRentsPostingCode.Properties.Caption = "Use for Calculating Rental Unit Management Fees"
		Me.chkRentsPostingCode.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkRentsPostingCode.Size = New System.Drawing.Size(220, 32)
		Me.chkRentsPostingCode.TabIndex = 31
		Me.chkRentsPostingCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkRentsPostingCode.UseVisualStyleBackColor = False
		Me.chkRentsPostingCode.Visible = False
		'
		'chkRentsReceived
		'
		Me.chkRentsReceived.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.chkRentsReceived.AutoCheck = False
		Me.chkRentsReceived.CheckAlign = System.Drawing.ContentAlignment.TopLeft
		Me.chkRentsReceived.Location = New System.Drawing.Point(225, 351)
		Me.chkRentsReceived.Name = "chkRentsReceived"
		Me.chkRentsReceived.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkRentsReceived.Properties.Appearance.Options.UseBackColor = True
		Me.chkRentsReceived.Properties.Appearance.Options.UseTextOptions = True
		Me.chkRentsReceived.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkRentsReceived.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
		Me.chkRentsReceived.Properties.AutoHeight = False
		Me.chkRentsReceived.Properties.Caption = "Use for Creating Rental Owner Rents Received Transactions"
		Me.chkRentsReceived.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkRentsReceived.Size = New System.Drawing.Size(220, 32)
		Me.chkRentsReceived.TabIndex = 32
		Me.chkRentsReceived.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkRentsReceived.UseVisualStyleBackColor = False
		Me.chkRentsReceived.Visible = False
		'
		'chkPaymentGateway
		'
		Me.chkPaymentGateway.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkPaymentGateway.AutoCheck = False
		Me.chkPaymentGateway.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkPaymentGateway.Enabled = False
		Me.chkPaymentGateway.Location = New System.Drawing.Point(47, 442)
		Me.chkPaymentGateway.Name = "chkPaymentGateway"
		Me.chkPaymentGateway.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkPaymentGateway.Properties.Appearance.Options.UseBackColor = True
		Me.chkPaymentGateway.Properties.Appearance.Options.UseTextOptions = True
		Me.chkPaymentGateway.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkPaymentGateway.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
		Me.chkPaymentGateway.Properties.AutoHeight = False
		Me.chkPaymentGateway.Properties.Caption = "Use for Caliber Payment Gateway"
		Me.chkPaymentGateway.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkPaymentGateway.Size = New System.Drawing.Size(195, 17)
		Me.chkPaymentGateway.TabIndex = 33
		Me.chkPaymentGateway.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkPaymentGateway.UseVisualStyleBackColor = False
		Me.chkPaymentGateway.Visible = False
		'
		'pbHelp
		'
		Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pbHelp.BackColor = System.Drawing.Color.Transparent
		Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
		Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
		Me.pbHelp.Location = New System.Drawing.Point(431, 4)
		Me.pbHelp.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.pbHelp.Name = "pbHelp"
		Me.pbHelp.Size = New System.Drawing.Size(16, 16)
		Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.pbHelp.TabIndex = 160
		Me.pbHelp.TabStop = False
		Me.pbHelp.Tag = "77"
		'
		'chkAvoidApTransactions
		'
		Me.chkAvoidApTransactions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkAvoidApTransactions.AutoCheck = False
		Me.chkAvoidApTransactions.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkAvoidApTransactions.Enabled = False
		Me.chkAvoidApTransactions.Location = New System.Drawing.Point(12, 389)
		Me.chkAvoidApTransactions.Name = "chkAvoidApTransactions"
		Me.chkAvoidApTransactions.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkAvoidApTransactions.Properties.Appearance.Options.UseBackColor = True
		Me.chkAvoidApTransactions.Properties.Appearance.Options.UseTextOptions = True
		Me.chkAvoidApTransactions.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkAvoidApTransactions.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
		Me.chkAvoidApTransactions.Properties.AutoHeight = False
		Me.chkAvoidApTransactions.Properties.Caption = "Do not create corporate accounting invoice with this posting code"
		Me.chkAvoidApTransactions.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
		Me.chkAvoidApTransactions.Size = New System.Drawing.Size(230, 25)
		Me.chkAvoidApTransactions.TabIndex = 161
		Me.chkAvoidApTransactions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkAvoidApTransactions.UseVisualStyleBackColor = False
		'
		'frmPostingCode
		'
		Me.AcceptButton = Me.btnSave
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(454, 464)
		Me.Controls.Add(Me.chkAvoidApTransactions)
		Me.Controls.Add(Me.pbHelp)
		Me.Controls.Add(Me.chkPaymentGateway)
		Me.Controls.Add(Me.chkRentsReceived)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.chkRentsPostingCode)
		Me.Controls.Add(Me.chkAutoApply)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.txtLockboxCode)
		Me.Controls.Add(Me.chkLockBoxEligible)
		Me.Controls.Add(Me.txtLineItemDescription)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.chkACH)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.txtDescriptionOfUse)
		Me.Controls.Add(Me.cboTypes)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtCode)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.cboCostCenters)
		Me.Controls.Add(Me.cboCredit)
		Me.Controls.Add(Me.cboDebit)
		Me.IconOptions.Icon = CType(resources.GetObject("frmPostingCode.IconOptions.Icon"), System.Drawing.Icon)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.Name = "frmPostingCode"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = " Posting Code"
		CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkACH, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDescriptionOfUse.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboTypes, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboCredit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboCredit, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboDebit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboDebit, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboCostCenters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtLineItemDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkLockBoxEligible.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkLockBoxEligible, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtLockboxCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkAutoApply.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkAutoApply, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkRentsPostingCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkRentsPostingCode, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkRentsReceived.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkRentsReceived, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkPaymentGateway.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkPaymentGateway, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkAvoidApTransactions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkAvoidApTransactions, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Label6 As Label
	Friend WithEvents chkACH As ControlsLib.TGCheckBox
	Friend WithEvents Label5 As Label
	Friend WithEvents cboCredit As ControlsLib.BMComboBox
	Friend WithEvents Label4 As Label
	Friend WithEvents cboDebit As ControlsLib.BMComboBox
	Friend WithEvents txtDescriptionOfUse As ControlsLib.BMMultiLineTextBox
	Friend WithEvents cboTypes As ControlsLib.BMComboBox
	Friend WithEvents Label3 As Label
	Friend WithEvents txtCode As ControlsLib.DJTextBox
	Friend WithEvents Label2 As Label
	Friend WithEvents Label1 As Label
	Friend WithEvents cboCostCenters As ControlsLib.BMComboBox
	Friend WithEvents btnSave As ControlsLib.DJButton
	Friend WithEvents btnCancel As ControlsLib.DJButton
	Friend WithEvents txtLineItemDescription As ControlsLib.DJTextBox
	Friend WithEvents Label7 As Label
	Friend WithEvents ImageList1 As ImageList
	Friend WithEvents chkLockBoxEligible As ControlsLib.TGCheckBox
	Friend WithEvents txtLockboxCode As ControlsLib.DJTextBox
	Friend WithEvents Label8 As Label
	Friend WithEvents chkAutoApply As ControlsLib.TGCheckBox
	Friend WithEvents chkRentsPostingCode As ControlsLib.TGCheckBox
	Friend WithEvents chkRentsReceived As ControlsLib.TGCheckBox
	Friend WithEvents chkPaymentGateway As ControlsLib.TGCheckBox
	Friend WithEvents pbHelp As PictureBox
    Friend WithEvents chkAvoidApTransactions As ControlsLib.TGCheckBox
End Class
