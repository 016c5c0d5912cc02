<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateAlert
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateAlert))
        Me.cmbAlertTypes = New ControlsLib.BMComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlAccountBalance = New DevExpress.XtraEditors.PanelControl()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ndThreshold = New ControlsLib.DJNumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbBalanceThresholdAccounts = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbBalanceThresholdClients = New ControlsLib.BMComboBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlInvoice = New DevExpress.XtraEditors.PanelControl()
        Me.chkAllClients = New ControlsLib.TGCheckBox()
        Me.chkAllPayees = New ControlsLib.TGCheckBox()
        Me.btnChoose = New ControlsLib.DJButton()
        Me.pnlPayee = New DevExpress.XtraEditors.PanelControl()
        Me.txtPayee = New ControlsLib.BMMultiLineTextBox()
        Me.cmAP = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmAPEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlClient = New DevExpress.XtraEditors.PanelControl()
        Me.txtClient = New ControlsLib.BMMultiLineTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudInvoiceAmount = New ControlsLib.DJNumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlThresholdDays = New DevExpress.XtraEditors.PanelControl()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.udDays = New ControlsLib.DJNumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlAR = New DevExpress.XtraEditors.PanelControl()
        Me.pnlARClients = New DevExpress.XtraEditors.PanelControl()
        Me.txtARClients = New ControlsLib.BMMultiLineTextBox()
        Me.cmAR = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmAREdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARFilters = New ControlsLib.DJButton()
        Me.pnlARSecondary = New DevExpress.XtraEditors.PanelControl()
        Me.txtARSecondary = New ControlsLib.BMMultiLineTextBox()
        Me.lblARSecondary = New System.Windows.Forms.Label()
        Me.chkARAllClients = New ControlsLib.TGCheckBox()
        Me.lblClient = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.lblDisplayName = New System.Windows.Forms.Label()
        Me.txtDisplayName = New ControlsLib.DJTextBox()
        Me.pnlClients = New DevExpress.XtraEditors.PanelControl()
        Me.txtClients = New ControlsLib.BMMultiLineTextBox()
        Me.lblClients = New DevExpress.XtraEditors.LabelControl()
        Me.btnEditClients = New DevExpress.XtraEditors.SimpleButton()
        Me.cmCL = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmCLEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkClients = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.cmbAlertTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAlertTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAccountBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAccountBalance.SuspendLayout()
        CType(Me.ndThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndThreshold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBalanceThresholdAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBalanceThresholdAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBalanceThresholdClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBalanceThresholdClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInvoice.SuspendLayout()
        CType(Me.chkAllClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllPayees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllPayees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnChoose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPayee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPayee.SuspendLayout()
        CType(Me.txtPayee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmAP.SuspendLayout()
        CType(Me.pnlClient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlClient.SuspendLayout()
        CType(Me.txtClient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInvoiceAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInvoiceAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlThresholdDays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlThresholdDays.SuspendLayout()
        CType(Me.udDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAR.SuspendLayout()
        CType(Me.pnlARClients, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlARClients.SuspendLayout()
        CType(Me.txtARClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmAR.SuspendLayout()
        CType(Me.btnARFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlARSecondary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlARSecondary.SuspendLayout()
        CType(Me.txtARSecondary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkARAllClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkARAllClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisplayName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlClients, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlClients.SuspendLayout()
        CType(Me.txtClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmCL.SuspendLayout()
        CType(Me.chkClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbAlertTypes
        '
        Me.cmbAlertTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAlertTypes.AutoCompleteCustomSource = resources.GetObject("cmbAlertTypes.AutoCompleteCustomSource")
        Me.cmbAlertTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbAlertTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbAlertTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbAlertTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAlertTypes.DropDownWidth = 0
        Me.cmbAlertTypes.DroppedDown = False
        Me.cmbAlertTypes.FormattingEnabled = False
        Me.cmbAlertTypes.Location = New System.Drawing.Point(7, 22)
        Me.cmbAlertTypes.MaxDropDownItems = 10
        Me.cmbAlertTypes.Name = "cmbAlertTypes"
        Me.cmbAlertTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAlertTypes.Properties.DropDownRows = 10
        Me.cmbAlertTypes.Size = New System.Drawing.Size(362, 20)
        Me.cmbAlertTypes.Sorted = False
        Me.cmbAlertTypes.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Alert Type"
        '
        'pnlAccountBalance
        '
        Me.pnlAccountBalance.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlAccountBalance.Appearance.Options.UseBackColor = True
        Me.pnlAccountBalance.Controls.Add(Me.Label4)
        Me.pnlAccountBalance.Controls.Add(Me.ndThreshold)
        Me.pnlAccountBalance.Controls.Add(Me.Label3)
        Me.pnlAccountBalance.Controls.Add(Me.cmbBalanceThresholdAccounts)
        Me.pnlAccountBalance.Controls.Add(Me.Label2)
        Me.pnlAccountBalance.Controls.Add(Me.cmbBalanceThresholdClients)
        Me.pnlAccountBalance.Location = New System.Drawing.Point(0, 44)
        Me.pnlAccountBalance.Name = "pnlAccountBalance"
        Me.pnlAccountBalance.Size = New System.Drawing.Size(379, 126)
        Me.pnlAccountBalance.TabIndex = 2
        Me.pnlAccountBalance.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(194, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Generate alert when balance is below: "
        '
        'ndThreshold
        '
        Me.ndThreshold.DecimalPlaces = 2
        Me.ndThreshold.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndThreshold.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndThreshold.Location = New System.Drawing.Point(218, 95)
        Me.ndThreshold.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndThreshold.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndThreshold.Name = "ndThreshold"
        Me.ndThreshold.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndThreshold.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndThreshold.Size = New System.Drawing.Size(115, 20)
        Me.ndThreshold.TabIndex = 6
        Me.ndThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndThreshold.ThousandsSeparator = "True"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(4, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Account"
        '
        'cmbBalanceThresholdAccounts
        '
        Me.cmbBalanceThresholdAccounts.AutoCompleteCustomSource = resources.GetObject("cmbBalanceThresholdAccounts.AutoCompleteCustomSource")
        Me.cmbBalanceThresholdAccounts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbBalanceThresholdAccounts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbBalanceThresholdAccounts.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbBalanceThresholdAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBalanceThresholdAccounts.DropDownWidth = 0
        Me.cmbBalanceThresholdAccounts.DroppedDown = False
        Me.cmbBalanceThresholdAccounts.FormattingEnabled = False
        Me.cmbBalanceThresholdAccounts.Location = New System.Drawing.Point(7, 62)
        Me.cmbBalanceThresholdAccounts.MaxDropDownItems = 10
        Me.cmbBalanceThresholdAccounts.Name = "cmbBalanceThresholdAccounts"
        Me.cmbBalanceThresholdAccounts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBalanceThresholdAccounts.Properties.DropDownRows = 10
        Me.cmbBalanceThresholdAccounts.Size = New System.Drawing.Size(362, 20)
        Me.cmbBalanceThresholdAccounts.Sorted = False
        Me.cmbBalanceThresholdAccounts.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Client"
        '
        'cmbBalanceThresholdClients
        '
        Me.cmbBalanceThresholdClients.AutoCompleteCustomSource = resources.GetObject("cmbBalanceThresholdClients.AutoCompleteCustomSource")
        Me.cmbBalanceThresholdClients.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbBalanceThresholdClients.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbBalanceThresholdClients.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbBalanceThresholdClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBalanceThresholdClients.DropDownWidth = 0
        Me.cmbBalanceThresholdClients.DroppedDown = False
        Me.cmbBalanceThresholdClients.FormattingEnabled = False
        Me.cmbBalanceThresholdClients.Location = New System.Drawing.Point(7, 21)
        Me.cmbBalanceThresholdClients.MaxDropDownItems = 10
        Me.cmbBalanceThresholdClients.Name = "cmbBalanceThresholdClients"
        Me.cmbBalanceThresholdClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBalanceThresholdClients.Properties.DropDownRows = 10
        Me.cmbBalanceThresholdClients.Size = New System.Drawing.Size(362, 20)
        Me.cmbBalanceThresholdClients.Sorted = False
        Me.cmbBalanceThresholdClients.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ClosePreviewHS.bmp")
        '
        'pnlInvoice
        '
        Me.pnlInvoice.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlInvoice.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlInvoice.Appearance.Options.UseBackColor = True
        Me.pnlInvoice.Controls.Add(Me.chkAllClients)
        Me.pnlInvoice.Controls.Add(Me.chkAllPayees)
        Me.pnlInvoice.Controls.Add(Me.btnChoose)
        Me.pnlInvoice.Controls.Add(Me.pnlPayee)
        Me.pnlInvoice.Controls.Add(Me.pnlClient)
        Me.pnlInvoice.Controls.Add(Me.Label8)
        Me.pnlInvoice.Controls.Add(Me.Label5)
        Me.pnlInvoice.Controls.Add(Me.nudInvoiceAmount)
        Me.pnlInvoice.Controls.Add(Me.Label6)
        Me.pnlInvoice.Location = New System.Drawing.Point(0, 44)
        Me.pnlInvoice.Name = "pnlInvoice"
        Me.pnlInvoice.Size = New System.Drawing.Size(379, 337)
        Me.pnlInvoice.TabIndex = 8
        Me.pnlInvoice.Visible = False
        '
        'chkAllClients
        '
        Me.chkAllClients.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAllClients.AutoCheck = False
        Me.chkAllClients.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllClients.Location = New System.Drawing.Point(300, 7)
        Me.chkAllClients.Name = "chkAllClients"
        Me.chkAllClients.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllClients.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkAllClients.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAllClients.Properties.AutoHeight = False
        Me.chkAllClients.Properties.Caption = "All Clients"
        Me.chkAllClients.Size = New System.Drawing.Size(77, 19)
        Me.chkAllClients.TabIndex = 14
        Me.chkAllClients.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllClients.UseVisualStyleBackColor = False
        '
        'chkAllPayees
        '
        Me.chkAllPayees.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAllPayees.AutoCheck = False
        Me.chkAllPayees.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllPayees.Location = New System.Drawing.Point(300, 139)
        Me.chkAllPayees.Name = "chkAllPayees"
        Me.chkAllPayees.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllPayees.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkAllPayees.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAllPayees.Properties.AutoHeight = False
        Me.chkAllPayees.Properties.Caption = "All Payees"
        Me.chkAllPayees.Size = New System.Drawing.Size(76, 19)
        Me.chkAllPayees.TabIndex = 13
        Me.chkAllPayees.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllPayees.UseVisualStyleBackColor = False
        '
        'btnChoose
        '
        Me.btnChoose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChoose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChoose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChoose.Image = CType(resources.GetObject("btnChoose.Image"), System.Drawing.Image)
        Me.btnChoose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChoose.ImageKey = ""
        Me.btnChoose.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnChoose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnChoose.Location = New System.Drawing.Point(247, 282)
        Me.btnChoose.Name = "btnChoose"
        Me.btnChoose.Size = New System.Drawing.Size(129, 26)
        Me.btnChoose.TabIndex = 12
        Me.btnChoose.Text = "Clients && Payees"
        Me.btnChoose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChoose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChoose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnChoose.UseVisualStyleBackColor = False
        '
        'pnlPayee
        '
        Me.pnlPayee.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPayee.Controls.Add(Me.txtPayee)
        Me.pnlPayee.Location = New System.Drawing.Point(3, 159)
        Me.pnlPayee.Name = "pnlPayee"
        Me.pnlPayee.Size = New System.Drawing.Size(373, 117)
        Me.pnlPayee.TabIndex = 11
        '
        'txtPayee
        '
        Me.txtPayee.AcceptsReturn = True
        Me.txtPayee.AcceptsTab = False
        Me.txtPayee.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPayee.EditValue = "[ none ]"
        Me.txtPayee.Location = New System.Drawing.Point(2, 2)
        Me.txtPayee.MultiLine = True
        Me.txtPayee.Name = "txtPayee"
        Me.txtPayee.Properties.ContextMenuStrip = Me.cmAP
        Me.txtPayee.Properties.ReadOnly = True
        Me.txtPayee.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtPayee.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtPayee.Size = New System.Drawing.Size(369, 113)
        Me.txtPayee.TabIndex = 0
        Me.txtPayee.WordWrap = False
        '
        'cmAP
        '
        Me.cmAP.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmAPEdit})
        Me.cmAP.Name = "cmnuEdit"
        Me.cmAP.Size = New System.Drawing.Size(95, 26)
        '
        'cmAPEdit
        '
        Me.cmAPEdit.Name = "cmAPEdit"
        Me.cmAPEdit.Size = New System.Drawing.Size(94, 22)
        Me.cmAPEdit.Text = "Edit"
        '
        'pnlClient
        '
        Me.pnlClient.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlClient.Controls.Add(Me.txtClient)
        Me.pnlClient.Location = New System.Drawing.Point(3, 27)
        Me.pnlClient.Name = "pnlClient"
        Me.pnlClient.Size = New System.Drawing.Size(373, 106)
        Me.pnlClient.TabIndex = 10
        '
        'txtClient
        '
        Me.txtClient.AcceptsReturn = True
        Me.txtClient.AcceptsTab = False
        Me.txtClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtClient.EditValue = "[ none ]"
        Me.txtClient.Location = New System.Drawing.Point(2, 2)
        Me.txtClient.MultiLine = True
        Me.txtClient.Name = "txtClient"
        Me.txtClient.Properties.ContextMenuStrip = Me.cmAP
        Me.txtClient.Properties.ReadOnly = True
        Me.txtClient.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtClient.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtClient.Size = New System.Drawing.Size(369, 102)
        Me.txtClient.TabIndex = 0
        Me.txtClient.WordWrap = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(3, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Client"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(45, 316)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(166, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "When Invoice Amount is at least:"
        '
        'nudInvoiceAmount
        '
        Me.nudInvoiceAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudInvoiceAmount.DecimalPlaces = 2
        Me.nudInvoiceAmount.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudInvoiceAmount.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudInvoiceAmount.Location = New System.Drawing.Point(226, 314)
        Me.nudInvoiceAmount.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudInvoiceAmount.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudInvoiceAmount.Name = "nudInvoiceAmount"
        Me.nudInvoiceAmount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudInvoiceAmount.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudInvoiceAmount.Size = New System.Drawing.Size(115, 20)
        Me.nudInvoiceAmount.TabIndex = 6
        Me.nudInvoiceAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudInvoiceAmount.ThousandsSeparator = "True"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(4, 143)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Paid To"
        '
        'pnlThresholdDays
        '
        Me.pnlThresholdDays.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlThresholdDays.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlThresholdDays.Appearance.Options.UseBackColor = True
        Me.pnlThresholdDays.Controls.Add(Me.Label9)
        Me.pnlThresholdDays.Controls.Add(Me.udDays)
        Me.pnlThresholdDays.Controls.Add(Me.Label7)
        Me.pnlThresholdDays.Location = New System.Drawing.Point(0, 44)
        Me.pnlThresholdDays.Name = "pnlThresholdDays"
        Me.pnlThresholdDays.Size = New System.Drawing.Size(379, 107)
        Me.pnlThresholdDays.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(110, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(30, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "days"
        '
        'udDays
        '
        Me.udDays.DecimalPlaces = 0
        Me.udDays.EditValue = New Decimal(New Integer() {30, 0, 0, 0})
        Me.udDays.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udDays.Location = New System.Drawing.Point(56, 11)
        Me.udDays.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.udDays.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.udDays.Name = "udDays"
        Me.udDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.udDays.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.udDays.Size = New System.Drawing.Size(51, 20)
        Me.udDays.TabIndex = 1
        Me.udDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.udDays.ThousandsSeparator = ","
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Within "
        '
        'pnlAR
        '
        Me.pnlAR.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlAR.Appearance.Options.UseBackColor = True
        Me.pnlAR.Controls.Add(Me.pnlARClients)
        Me.pnlAR.Controls.Add(Me.btnARFilters)
        Me.pnlAR.Controls.Add(Me.pnlARSecondary)
        Me.pnlAR.Controls.Add(Me.lblARSecondary)
        Me.pnlAR.Controls.Add(Me.chkARAllClients)
        Me.pnlAR.Controls.Add(Me.lblClient)
        Me.pnlAR.Location = New System.Drawing.Point(0, 44)
        Me.pnlAR.Name = "pnlAR"
        Me.pnlAR.Size = New System.Drawing.Size(379, 337)
        Me.pnlAR.TabIndex = 27
        Me.pnlAR.Visible = False
        '
        'pnlARClients
        '
        Me.pnlARClients.Controls.Add(Me.txtARClients)
        Me.pnlARClients.Location = New System.Drawing.Point(3, 23)
        Me.pnlARClients.Name = "pnlARClients"
        Me.pnlARClients.Size = New System.Drawing.Size(373, 139)
        Me.pnlARClients.TabIndex = 2
        '
        'txtARClients
        '
        Me.txtARClients.AcceptsReturn = True
        Me.txtARClients.AcceptsTab = False
        Me.txtARClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtARClients.EditValue = ""
        Me.txtARClients.Location = New System.Drawing.Point(2, 2)
        Me.txtARClients.MultiLine = True
        Me.txtARClients.Name = "txtARClients"
        Me.txtARClients.Properties.ContextMenuStrip = Me.cmAR
        Me.txtARClients.Properties.ReadOnly = True
        Me.txtARClients.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtARClients.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtARClients.Size = New System.Drawing.Size(369, 135)
        Me.txtARClients.TabIndex = 0
        Me.txtARClients.WordWrap = False
        '
        'cmAR
        '
        Me.cmAR.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmAREdit})
        Me.cmAR.Name = "cmAR"
        Me.cmAR.Size = New System.Drawing.Size(95, 26)
        '
        'cmAREdit
        '
        Me.cmAREdit.Name = "cmAREdit"
        Me.cmAREdit.Size = New System.Drawing.Size(94, 22)
        Me.cmAREdit.Text = "Edit"
        '
        'btnARFilters
        '
        Me.btnARFilters.Appearance.Options.UseTextOptions = True
        Me.btnARFilters.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnARFilters.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnARFilters.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnARFilters.Image = CType(resources.GetObject("btnARFilters.Image"), System.Drawing.Image)
        Me.btnARFilters.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnARFilters.ImageKey = ""
        Me.btnARFilters.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopRight
        Me.btnARFilters.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnARFilters.Location = New System.Drawing.Point(223, 305)
        Me.btnARFilters.Name = "btnARFilters"
        Me.btnARFilters.Size = New System.Drawing.Size(154, 27)
        Me.btnARFilters.TabIndex = 8
        Me.btnARFilters.Text = "Change Filters"
        Me.btnARFilters.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnARFilters.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnARFilters.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnARFilters.UseVisualStyleBackColor = False
        '
        'pnlARSecondary
        '
        Me.pnlARSecondary.Controls.Add(Me.txtARSecondary)
        Me.pnlARSecondary.Location = New System.Drawing.Point(2, 181)
        Me.pnlARSecondary.Name = "pnlARSecondary"
        Me.pnlARSecondary.Size = New System.Drawing.Size(373, 118)
        Me.pnlARSecondary.TabIndex = 7
        '
        'txtARSecondary
        '
        Me.txtARSecondary.AcceptsReturn = True
        Me.txtARSecondary.AcceptsTab = False
        Me.txtARSecondary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtARSecondary.EditValue = ""
        Me.txtARSecondary.Location = New System.Drawing.Point(2, 2)
        Me.txtARSecondary.MultiLine = True
        Me.txtARSecondary.Name = "txtARSecondary"
        Me.txtARSecondary.Properties.ContextMenuStrip = Me.cmAR
        Me.txtARSecondary.Properties.ReadOnly = True
        Me.txtARSecondary.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtARSecondary.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtARSecondary.Size = New System.Drawing.Size(369, 114)
        Me.txtARSecondary.TabIndex = 0
        Me.txtARSecondary.WordWrap = False
        '
        'lblARSecondary
        '
        Me.lblARSecondary.AutoSize = True
        Me.lblARSecondary.Location = New System.Drawing.Point(4, 165)
        Me.lblARSecondary.Name = "lblARSecondary"
        Me.lblARSecondary.Size = New System.Drawing.Size(85, 13)
        Me.lblARSecondary.TabIndex = 4
        Me.lblARSecondary.Text = "Secondary Filter"
        '
        'chkARAllClients
        '
        Me.chkARAllClients.AutoCheck = False
        Me.chkARAllClients.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkARAllClients.Location = New System.Drawing.Point(290, 5)
        Me.chkARAllClients.Name = "chkARAllClients"
        Me.chkARAllClients.Properties.Appearance.Options.UseTextOptions = True
        Me.chkARAllClients.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkARAllClients.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkARAllClients.Properties.AutoHeight = False
        Me.chkARAllClients.Properties.Caption = "All Clients"
        Me.chkARAllClients.Size = New System.Drawing.Size(77, 19)
        Me.chkARAllClients.TabIndex = 1
        Me.chkARAllClients.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkARAllClients.UseVisualStyleBackColor = False
        '
        'lblClient
        '
        Me.lblClient.AutoSize = True
        Me.lblClient.Location = New System.Drawing.Point(3, 8)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(34, 13)
        Me.lblClient.TabIndex = 0
        Me.lblClient.Text = "Client"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(222, 394)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 25
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 1
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(302, 394)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 24
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblDisplayName
        '
        Me.lblDisplayName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDisplayName.AutoSize = True
        Me.lblDisplayName.BackColor = System.Drawing.Color.Transparent
        Me.lblDisplayName.Location = New System.Drawing.Point(4, 382)
        Me.lblDisplayName.Name = "lblDisplayName"
        Me.lblDisplayName.Size = New System.Drawing.Size(71, 13)
        Me.lblDisplayName.TabIndex = 28
        Me.lblDisplayName.Text = "Display Name"
        '
        'txtDisplayName
        '
        Me.txtDisplayName.AcceptsReturn = False
        Me.txtDisplayName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDisplayName.AutoCompleteCustomSource = Nothing
        Me.txtDisplayName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDisplayName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDisplayName.Location = New System.Drawing.Point(4, 398)
        Me.txtDisplayName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.PasswordChar = ""
        Me.txtDisplayName.ShortCutsEnabled = False
        Me.txtDisplayName.Size = New System.Drawing.Size(212, 20)
        Me.txtDisplayName.TabIndex = 29
        Me.txtDisplayName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'pnlClients
        '
        Me.pnlClients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlClients.Controls.Add(Me.chkClients)
        Me.pnlClients.Controls.Add(Me.btnEditClients)
        Me.pnlClients.Controls.Add(Me.txtClients)
        Me.pnlClients.Controls.Add(Me.lblClients)
        Me.pnlClients.Location = New System.Drawing.Point(0, 44)
        Me.pnlClients.Name = "pnlClients"
        Me.pnlClients.Size = New System.Drawing.Size(379, 337)
        Me.pnlClients.TabIndex = 1
        Me.pnlClients.Visible = False
        '
        'txtClients
        '
        Me.txtClients.AcceptsReturn = True
        Me.txtClients.AcceptsTab = False
        Me.txtClients.EditValue = "[ none ]"
        Me.txtClients.Location = New System.Drawing.Point(5, 20)
        Me.txtClients.MultiLine = True
        Me.txtClients.Name = "txtClients"
        Me.txtClients.Properties.ContextMenuStrip = Me.cmCL
        Me.txtClients.Properties.ReadOnly = True
        Me.txtClients.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtClients.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtClients.Size = New System.Drawing.Size(369, 279)
        Me.txtClients.TabIndex = 1
        Me.txtClients.WordWrap = False
        '
        'lblClients
        '
        Me.lblClients.Location = New System.Drawing.Point(5, 5)
        Me.lblClients.Name = "lblClients"
        Me.lblClients.Size = New System.Drawing.Size(36, 13)
        Me.lblClients.TabIndex = 0
        Me.lblClients.Text = "Clients:"
        '
        'btnEditClients
        '
        Me.btnEditClients.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditClients.Location = New System.Drawing.Point(247, 304)
        Me.btnEditClients.Name = "btnEditClients"
        Me.btnEditClients.Size = New System.Drawing.Size(127, 27)
        Me.btnEditClients.TabIndex = 2
        Me.btnEditClients.Text = "Edit Filters"
        '
        'cmCL
        '
        Me.cmCL.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmCLEdit})
        Me.cmCL.Name = "cmCL"
        Me.cmCL.Size = New System.Drawing.Size(153, 48)
        '
        'cmCLEdit
        '
        Me.cmCLEdit.Name = "cmCLEdit"
        Me.cmCLEdit.Size = New System.Drawing.Size(152, 22)
        Me.cmCLEdit.Text = "Edit"
        '
        'chkClients
        '
        Me.chkClients.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkClients.Location = New System.Drawing.Point(6, 310)
        Me.chkClients.Name = "chkClients"
        Me.chkClients.Properties.Caption = "All Clients"
        Me.chkClients.Size = New System.Drawing.Size(75, 19)
        Me.chkClients.TabIndex = 3
        '
        'frmCreateAlert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(379, 427)
        Me.Controls.Add(Me.pnlClients)
        Me.Controls.Add(Me.txtDisplayName)
        Me.Controls.Add(Me.lblDisplayName)
        Me.Controls.Add(Me.pnlAR)
        Me.Controls.Add(Me.pnlThresholdDays)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbAlertTypes)
        Me.Controls.Add(Me.pnlInvoice)
        Me.Controls.Add(Me.pnlAccountBalance)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmCreateAlert"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Configure Alert"
        CType(Me.cmbAlertTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAlertTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAccountBalance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAccountBalance.ResumeLayout(False)
        Me.pnlAccountBalance.PerformLayout()
        CType(Me.ndThreshold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBalanceThresholdAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBalanceThresholdAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBalanceThresholdClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBalanceThresholdClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInvoice.ResumeLayout(False)
        Me.pnlInvoice.PerformLayout()
        CType(Me.chkAllClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllPayees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllPayees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnChoose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPayee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPayee.ResumeLayout(False)
        CType(Me.txtPayee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmAP.ResumeLayout(False)
        CType(Me.pnlClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlClient.ResumeLayout(False)
        CType(Me.txtClient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInvoiceAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInvoiceAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlThresholdDays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlThresholdDays.ResumeLayout(False)
        Me.pnlThresholdDays.PerformLayout()
        CType(Me.udDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAR.ResumeLayout(False)
        Me.pnlAR.PerformLayout()
        CType(Me.pnlARClients, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlARClients.ResumeLayout(False)
        CType(Me.txtARClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmAR.ResumeLayout(False)
        CType(Me.btnARFilters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlARSecondary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlARSecondary.ResumeLayout(False)
        CType(Me.txtARSecondary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkARAllClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkARAllClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisplayName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlClients, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlClients.ResumeLayout(False)
        Me.pnlClients.PerformLayout()
        CType(Me.txtClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmCL.ResumeLayout(False)
        CType(Me.chkClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbAlertTypes As ControlsLib.BMComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlAccountBalance As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ndThreshold As ControlsLib.DJNumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbBalanceThresholdAccounts As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbBalanceThresholdClients As ControlsLib.BMComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlInvoice As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudInvoiceAmount As ControlsLib.DJNumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnChoose As ControlsLib.DJButton
    Friend WithEvents pnlPayee As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlClient As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkAllClients As ControlsLib.TGCheckBox
    Friend WithEvents chkAllPayees As ControlsLib.TGCheckBox
    Friend WithEvents cmAP As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmAPEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtPayee As ControlsLib.BMMultiLineTextBox
    Friend WithEvents txtClient As ControlsLib.BMMultiLineTextBox
    Friend WithEvents pnlThresholdDays As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents udDays As ControlsLib.DJNumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlAR As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlARSecondary As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblARSecondary As System.Windows.Forms.Label
    Friend WithEvents pnlARClients As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkARAllClients As ControlsLib.TGCheckBox
    Friend WithEvents lblClient As System.Windows.Forms.Label
    Friend WithEvents txtARSecondary As ControlsLib.BMMultiLineTextBox
    Friend WithEvents txtARClients As ControlsLib.BMMultiLineTextBox
    Friend WithEvents btnARFilters As ControlsLib.DJButton
    Friend WithEvents cmAR As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmAREdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDisplayName As System.Windows.Forms.Label
    Friend WithEvents txtDisplayName As ControlsLib.DJTextBox
    Friend WithEvents pnlClients As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtClients As ControlsLib.BMMultiLineTextBox
    Friend WithEvents lblClients As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnEditClients As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmCL As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmCLEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkClients As DevExpress.XtraEditors.CheckEdit

End Class
