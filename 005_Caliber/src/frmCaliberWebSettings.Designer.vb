<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCaliberWebSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberWebSettings))
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.tabWeb = New DevExpress.XtraTab.XtraTabControl()
        Me.tpWOwners = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.chkAllowMMEdit = New ControlsLib.TGCheckBox()
        Me.Label51 = New DevExpress.XtraEditors.LabelControl()
        Me.chkArchitectural = New ControlsLib.TGCheckBox()
        Me.chkMaintenance = New ControlsLib.TGCheckBox()
        Me.chkCompliance = New ControlsLib.TGCheckBox()
        Me.chkACH = New ControlsLib.TGCheckBox()
        Me.chkAccounting = New ControlsLib.TGCheckBox()
        Me.chkAlerts = New ControlsLib.TGCheckBox()
        Me.chkDoNotAllowMailingAddr = New ControlsLib.TGCheckBox()
        Me.chkAllowUpdateAcctInfo = New ControlsLib.TGCheckBox()
        Me.chkNoFixedItems = New ControlsLib.TGCheckBox()
        Me.tpWClientContacts = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.btnGroupPermissions = New ControlsLib.DJButton()
        Me.Label69 = New DevExpress.XtraEditors.LabelControl()
        Me.chkBArchitectural = New ControlsLib.TGCheckBox()
        Me.chkBMaintenance = New ControlsLib.TGCheckBox()
        Me.chkBInvoices = New ControlsLib.TGCheckBox()
        Me.chkBAlerts = New ControlsLib.TGCheckBox()
        Me.chkBAllowUpdateAcctInfo = New ControlsLib.TGCheckBox()
        Me.chkBCompliance = New ControlsLib.TGCheckBox()
        Me.tpSecurity = New DevExpress.XtraTab.XtraTabPage()
        Me.btnOverwritePasswords = New ControlsLib.DJButton()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.btnGenerateUIDPWD = New ControlsLib.DJButton()
        Me.Label58 = New DevExpress.XtraEditors.LabelControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        CType(Me.tabWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabWeb.SuspendLayout()
        Me.tpWOwners.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.chkAllowMMEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowMMEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArchitectural, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArchitectural.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMaintenance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCompliance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCompliance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAccounting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAccounting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlerts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoNotAllowMailingAddr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoNotAllowMailingAddr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowUpdateAcctInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowUpdateAcctInfo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoFixedItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoFixedItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpWClientContacts.SuspendLayout()
        Me.Panel12.SuspendLayout()
        CType(Me.btnGroupPermissions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBArchitectural, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBArchitectural.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBMaintenance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBInvoices.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBAlerts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBAllowUpdateAcctInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBAllowUpdateAcctInfo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBCompliance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBCompliance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSecurity.SuspendLayout()
        CType(Me.btnOverwritePasswords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenerateUIDPWD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(339, 160)
        Me.Panel7.TabIndex = 1
        '
        'tabWeb
        '
        Me.tabWeb.Appearance.ForeColor = System.Drawing.Color.White
        Me.tabWeb.Appearance.Options.UseForeColor = True
        Me.tabWeb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabWeb.Location = New System.Drawing.Point(0, 0)
        Me.tabWeb.Name = "tabWeb"
        Me.tabWeb.SelectedTabPage = Me.tpWOwners
        Me.tabWeb.Size = New System.Drawing.Size(709, 410)
        Me.tabWeb.TabIndex = 0
        Me.tabWeb.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpWOwners, Me.tpWClientContacts, Me.tpSecurity})
        '
        'tpWOwners
        '
        Me.tpWOwners.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.tpWOwners.Appearance.PageClient.ForeColor = System.Drawing.Color.Black
        Me.tpWOwners.Appearance.PageClient.Options.UseBackColor = True
        Me.tpWOwners.Appearance.PageClient.Options.UseForeColor = True
        Me.tpWOwners.Controls.Add(Me.Panel8)
        Me.tpWOwners.Name = "tpWOwners"
        Me.tpWOwners.Size = New System.Drawing.Size(703, 382)
        Me.tpWOwners.Text = "Owners"
        Me.tpWOwners.Tooltip = "Owners"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Transparent
        Me.Panel8.Controls.Add(Me.chkAllowMMEdit)
        Me.Panel8.Controls.Add(Me.Label51)
        Me.Panel8.Controls.Add(Me.chkArchitectural)
        Me.Panel8.Controls.Add(Me.chkMaintenance)
        Me.Panel8.Controls.Add(Me.chkCompliance)
        Me.Panel8.Controls.Add(Me.chkACH)
        Me.Panel8.Controls.Add(Me.chkAccounting)
        Me.Panel8.Controls.Add(Me.chkAlerts)
        Me.Panel8.Controls.Add(Me.chkDoNotAllowMailingAddr)
        Me.Panel8.Controls.Add(Me.chkAllowUpdateAcctInfo)
        Me.Panel8.Controls.Add(Me.chkNoFixedItems)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(703, 382)
        Me.Panel8.TabIndex = 44
        '
        'chkAllowMMEdit
        '
        Me.chkAllowMMEdit.AutoCheck = False
        Me.chkAllowMMEdit.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAllowMMEdit.Location = New System.Drawing.Point(15, 240)
        Me.chkAllowMMEdit.Name = "chkAllowMMEdit"
        Me.chkAllowMMEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllowMMEdit.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowMMEdit.Properties.Caption = "Allow owners to change mailing matrix settings"
        Me.chkAllowMMEdit.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowMMEdit.Size = New System.Drawing.Size(264, 19)
        Me.chkAllowMMEdit.TabIndex = 45
        Me.chkAllowMMEdit.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAllowMMEdit.UseVisualStyleBackColor = False
        '
        'Label51
        '
        Me.Label51.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Appearance.Options.UseBackColor = True
        Me.Label51.Location = New System.Drawing.Point(12, 95)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(109, 13)
        Me.Label51.TabIndex = 42
        Me.Label51.Text = "Show Functional Areas"
        '
        'chkArchitectural
        '
        Me.chkArchitectural.AutoCheck = False
        Me.chkArchitectural.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkArchitectural.EditValue = True
        Me.chkArchitectural.Location = New System.Drawing.Point(41, 207)
        Me.chkArchitectural.Name = "chkArchitectural"
        Me.chkArchitectural.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkArchitectural.Properties.Appearance.Options.UseBackColor = True
        Me.chkArchitectural.Properties.Caption = "Architectural"
        Me.chkArchitectural.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkArchitectural.Size = New System.Drawing.Size(87, 19)
        Me.chkArchitectural.TabIndex = 9
        Me.chkArchitectural.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkArchitectural.UseVisualStyleBackColor = False
        '
        'chkMaintenance
        '
        Me.chkMaintenance.AutoCheck = False
        Me.chkMaintenance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMaintenance.EditValue = True
        Me.chkMaintenance.Location = New System.Drawing.Point(41, 184)
        Me.chkMaintenance.Name = "chkMaintenance"
        Me.chkMaintenance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMaintenance.Properties.Appearance.Options.UseBackColor = True
        Me.chkMaintenance.Properties.Caption = "Maintenance"
        Me.chkMaintenance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMaintenance.Size = New System.Drawing.Size(87, 19)
        Me.chkMaintenance.TabIndex = 8
        Me.chkMaintenance.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkMaintenance.UseVisualStyleBackColor = False
        '
        'chkCompliance
        '
        Me.chkCompliance.AutoCheck = False
        Me.chkCompliance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCompliance.EditValue = True
        Me.chkCompliance.Location = New System.Drawing.Point(41, 161)
        Me.chkCompliance.Name = "chkCompliance"
        Me.chkCompliance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCompliance.Properties.Appearance.Options.UseBackColor = True
        Me.chkCompliance.Properties.Caption = "Compliance"
        Me.chkCompliance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCompliance.Size = New System.Drawing.Size(80, 19)
        Me.chkCompliance.TabIndex = 7
        Me.chkCompliance.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkCompliance.UseVisualStyleBackColor = False
        '
        'chkACH
        '
        Me.chkACH.AutoCheck = False
        Me.chkACH.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACH.EditValue = True
        Me.chkACH.Location = New System.Drawing.Point(41, 138)
        Me.chkACH.Name = "chkACH"
        Me.chkACH.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkACH.Properties.Appearance.Options.UseBackColor = True
        Me.chkACH.Properties.Caption = "ACH Payment Setup"
        Me.chkACH.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACH.Size = New System.Drawing.Size(123, 19)
        Me.chkACH.TabIndex = 6
        Me.chkACH.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkACH.UseVisualStyleBackColor = False
        '
        'chkAccounting
        '
        Me.chkAccounting.AutoCheck = False
        Me.chkAccounting.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAccounting.EditValue = True
        Me.chkAccounting.Location = New System.Drawing.Point(41, 115)
        Me.chkAccounting.Name = "chkAccounting"
        Me.chkAccounting.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAccounting.Properties.Appearance.Options.UseBackColor = True
        Me.chkAccounting.Properties.Caption = "Accounting"
        Me.chkAccounting.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAccounting.Size = New System.Drawing.Size(79, 19)
        Me.chkAccounting.TabIndex = 5
        Me.chkAccounting.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAccounting.UseVisualStyleBackColor = False
        '
        'chkAlerts
        '
        Me.chkAlerts.AutoCheck = False
        Me.chkAlerts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAlerts.EditValue = True
        Me.chkAlerts.Location = New System.Drawing.Point(15, 69)
        Me.chkAlerts.Name = "chkAlerts"
        Me.chkAlerts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAlerts.Properties.Appearance.Options.UseBackColor = True
        Me.chkAlerts.Properties.Caption = "Show Alerts"
        Me.chkAlerts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAlerts.Size = New System.Drawing.Size(83, 19)
        Me.chkAlerts.TabIndex = 3
        Me.chkAlerts.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAlerts.UseVisualStyleBackColor = False
        '
        'chkDoNotAllowMailingAddr
        '
        Me.chkDoNotAllowMailingAddr.AutoCheck = False
        Me.chkDoNotAllowMailingAddr.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDoNotAllowMailingAddr.Location = New System.Drawing.Point(41, 37)
        Me.chkDoNotAllowMailingAddr.Name = "chkDoNotAllowMailingAddr"
        Me.chkDoNotAllowMailingAddr.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDoNotAllowMailingAddr.Properties.Appearance.Options.UseBackColor = True
        Me.chkDoNotAllowMailingAddr.Properties.Caption = "Do not allow updates to mailing address"
        Me.chkDoNotAllowMailingAddr.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDoNotAllowMailingAddr.Size = New System.Drawing.Size(216, 19)
        Me.chkDoNotAllowMailingAddr.TabIndex = 1
        Me.chkDoNotAllowMailingAddr.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDoNotAllowMailingAddr.UseVisualStyleBackColor = False
        '
        'chkAllowUpdateAcctInfo
        '
        Me.chkAllowUpdateAcctInfo.AutoCheck = False
        Me.chkAllowUpdateAcctInfo.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowUpdateAcctInfo.EditValue = True
        Me.chkAllowUpdateAcctInfo.Location = New System.Drawing.Point(15, 14)
        Me.chkAllowUpdateAcctInfo.Name = "chkAllowUpdateAcctInfo"
        Me.chkAllowUpdateAcctInfo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowUpdateAcctInfo.Properties.Appearance.Options.UseBackColor = True
        Me.chkAllowUpdateAcctInfo.Properties.Caption = "Allow updates to account information"
        Me.chkAllowUpdateAcctInfo.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowUpdateAcctInfo.Size = New System.Drawing.Size(204, 19)
        Me.chkAllowUpdateAcctInfo.TabIndex = 0
        Me.chkAllowUpdateAcctInfo.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAllowUpdateAcctInfo.UseVisualStyleBackColor = False
        '
        'chkNoFixedItems
        '
        Me.chkNoFixedItems.AutoCheck = False
        Me.chkNoFixedItems.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkNoFixedItems.Location = New System.Drawing.Point(41, 277)
        Me.chkNoFixedItems.Name = "chkNoFixedItems"
        Me.chkNoFixedItems.Properties.Appearance.Options.UseTextOptions = True
        Me.chkNoFixedItems.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNoFixedItems.Properties.Caption = "Cannot change fixed items (compliance, delinquency, statements, etc.)"
        Me.chkNoFixedItems.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNoFixedItems.Size = New System.Drawing.Size(240, 19)
        Me.chkNoFixedItems.TabIndex = 46
        Me.chkNoFixedItems.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkNoFixedItems.UseVisualStyleBackColor = False
        '
        'tpWClientContacts
        '
        Me.tpWClientContacts.Appearance.PageClient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tpWClientContacts.Appearance.PageClient.Options.UseForeColor = True
        Me.tpWClientContacts.Controls.Add(Me.Panel12)
        Me.tpWClientContacts.Name = "tpWClientContacts"
        Me.tpWClientContacts.Size = New System.Drawing.Size(703, 382)
        Me.tpWClientContacts.Text = "Client Contacts"
        Me.tpWClientContacts.Tooltip = "Client Contacts"
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.Transparent
        Me.Panel12.Controls.Add(Me.btnGroupPermissions)
        Me.Panel12.Controls.Add(Me.Label69)
        Me.Panel12.Controls.Add(Me.chkBArchitectural)
        Me.Panel12.Controls.Add(Me.chkBMaintenance)
        Me.Panel12.Controls.Add(Me.chkBInvoices)
        Me.Panel12.Controls.Add(Me.chkBAlerts)
        Me.Panel12.Controls.Add(Me.chkBAllowUpdateAcctInfo)
        Me.Panel12.Controls.Add(Me.chkBCompliance)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(703, 382)
        Me.Panel12.TabIndex = 53
        '
        'btnGroupPermissions
        '
        Me.btnGroupPermissions.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGroupPermissions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGroupPermissions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGroupPermissions.ImageKey = ""
        Me.btnGroupPermissions.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnGroupPermissions.Location = New System.Drawing.Point(15, 280)
        Me.btnGroupPermissions.Name = "btnGroupPermissions"
        Me.btnGroupPermissions.Size = New System.Drawing.Size(141, 23)
        Me.btnGroupPermissions.TabIndex = 52
        Me.btnGroupPermissions.Text = "Group Permissions..."
        Me.btnGroupPermissions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGroupPermissions.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGroupPermissions.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnGroupPermissions.UseVisualStyleBackColor = False
        '
        'Label69
        '
        Me.Label69.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Appearance.Options.UseBackColor = True
        Me.Label69.Location = New System.Drawing.Point(12, 95)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(109, 13)
        Me.Label69.TabIndex = 50
        Me.Label69.Text = "Show Functional Areas"
        '
        'chkBArchitectural
        '
        Me.chkBArchitectural.AutoCheck = False
        Me.chkBArchitectural.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBArchitectural.EditValue = True
        Me.chkBArchitectural.Location = New System.Drawing.Point(41, 161)
        Me.chkBArchitectural.Name = "chkBArchitectural"
        Me.chkBArchitectural.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBArchitectural.Properties.Appearance.Options.UseBackColor = True
        Me.chkBArchitectural.Properties.Caption = "Architectural"
        Me.chkBArchitectural.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBArchitectural.Size = New System.Drawing.Size(87, 19)
        Me.chkBArchitectural.TabIndex = 49
        Me.chkBArchitectural.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBArchitectural.UseVisualStyleBackColor = False
        '
        'chkBMaintenance
        '
        Me.chkBMaintenance.AutoCheck = False
        Me.chkBMaintenance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBMaintenance.EditValue = True
        Me.chkBMaintenance.Location = New System.Drawing.Point(41, 138)
        Me.chkBMaintenance.Name = "chkBMaintenance"
        Me.chkBMaintenance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBMaintenance.Properties.Appearance.Options.UseBackColor = True
        Me.chkBMaintenance.Properties.Caption = "Maintenance"
        Me.chkBMaintenance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBMaintenance.Size = New System.Drawing.Size(87, 19)
        Me.chkBMaintenance.TabIndex = 48
        Me.chkBMaintenance.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBMaintenance.UseVisualStyleBackColor = False
        '
        'chkBInvoices
        '
        Me.chkBInvoices.AutoCheck = False
        Me.chkBInvoices.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBInvoices.EditValue = True
        Me.chkBInvoices.Location = New System.Drawing.Point(41, 184)
        Me.chkBInvoices.Name = "chkBInvoices"
        Me.chkBInvoices.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBInvoices.Properties.Appearance.Options.UseBackColor = True
        Me.chkBInvoices.Properties.Caption = "Invoices"
        Me.chkBInvoices.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBInvoices.Size = New System.Drawing.Size(66, 19)
        Me.chkBInvoices.TabIndex = 46
        Me.chkBInvoices.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBInvoices.UseVisualStyleBackColor = False
        '
        'chkBAlerts
        '
        Me.chkBAlerts.AutoCheck = False
        Me.chkBAlerts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBAlerts.EditValue = True
        Me.chkBAlerts.Location = New System.Drawing.Point(15, 69)
        Me.chkBAlerts.Name = "chkBAlerts"
        Me.chkBAlerts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBAlerts.Properties.Appearance.Options.UseBackColor = True
        Me.chkBAlerts.Properties.Caption = "Show Alerts"
        Me.chkBAlerts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBAlerts.Size = New System.Drawing.Size(83, 19)
        Me.chkBAlerts.TabIndex = 45
        Me.chkBAlerts.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBAlerts.UseVisualStyleBackColor = False
        '
        'chkBAllowUpdateAcctInfo
        '
        Me.chkBAllowUpdateAcctInfo.AutoCheck = False
        Me.chkBAllowUpdateAcctInfo.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBAllowUpdateAcctInfo.EditValue = True
        Me.chkBAllowUpdateAcctInfo.Location = New System.Drawing.Point(15, 14)
        Me.chkBAllowUpdateAcctInfo.Name = "chkBAllowUpdateAcctInfo"
        Me.chkBAllowUpdateAcctInfo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBAllowUpdateAcctInfo.Properties.Appearance.Options.UseBackColor = True
        Me.chkBAllowUpdateAcctInfo.Properties.Caption = "Allow updates to account information"
        Me.chkBAllowUpdateAcctInfo.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBAllowUpdateAcctInfo.Size = New System.Drawing.Size(204, 19)
        Me.chkBAllowUpdateAcctInfo.TabIndex = 44
        Me.chkBAllowUpdateAcctInfo.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBAllowUpdateAcctInfo.UseVisualStyleBackColor = False
        '
        'chkBCompliance
        '
        Me.chkBCompliance.AutoCheck = False
        Me.chkBCompliance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBCompliance.EditValue = True
        Me.chkBCompliance.Location = New System.Drawing.Point(41, 115)
        Me.chkBCompliance.Name = "chkBCompliance"
        Me.chkBCompliance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBCompliance.Properties.Appearance.Options.UseBackColor = True
        Me.chkBCompliance.Properties.Caption = "Compliance"
        Me.chkBCompliance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBCompliance.Size = New System.Drawing.Size(80, 19)
        Me.chkBCompliance.TabIndex = 47
        Me.chkBCompliance.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBCompliance.UseVisualStyleBackColor = False
        '
        'tpSecurity
        '
        Me.tpSecurity.Controls.Add(Me.btnOverwritePasswords)
        Me.tpSecurity.Controls.Add(Me.Label1)
        Me.tpSecurity.Controls.Add(Me.btnGenerateUIDPWD)
        Me.tpSecurity.Controls.Add(Me.Label58)
        Me.tpSecurity.Name = "tpSecurity"
        Me.tpSecurity.Size = New System.Drawing.Size(703, 382)
        Me.tpSecurity.Text = "Security"
        Me.tpSecurity.Tooltip = "Security"
        '
        'btnOverwritePasswords
        '
        Me.btnOverwritePasswords.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnOverwritePasswords.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverwritePasswords.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOverwritePasswords.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverwritePasswords.ImageKey = ""
        Me.btnOverwritePasswords.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnOverwritePasswords.Location = New System.Drawing.Point(18, 158)
        Me.btnOverwritePasswords.Name = "btnOverwritePasswords"
        Me.btnOverwritePasswords.Size = New System.Drawing.Size(207, 23)
        Me.btnOverwritePasswords.TabIndex = 3
        Me.btnOverwritePasswords.Text = "Overwrite Passwords Only"
        Me.btnOverwritePasswords.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverwritePasswords.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverwritePasswords.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOverwritePasswords.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Appearance.Options.UseForeColor = True
        Me.Label1.Location = New System.Drawing.Point(15, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(977, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'btnGenerateUIDPWD
        '
        Me.btnGenerateUIDPWD.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnGenerateUIDPWD.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateUIDPWD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenerateUIDPWD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateUIDPWD.ImageKey = ""
        Me.btnGenerateUIDPWD.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnGenerateUIDPWD.Location = New System.Drawing.Point(18, 108)
        Me.btnGenerateUIDPWD.Name = "btnGenerateUIDPWD"
        Me.btnGenerateUIDPWD.Size = New System.Drawing.Size(207, 27)
        Me.btnGenerateUIDPWD.TabIndex = 0
        Me.btnGenerateUIDPWD.Text = "Generate User IDs and Passwords"
        Me.btnGenerateUIDPWD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateUIDPWD.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateUIDPWD.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnGenerateUIDPWD.UseVisualStyleBackColor = False
        '
        'Label58
        '
        Me.Label58.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label58.Appearance.Options.UseBackColor = True
        Me.Label58.Appearance.Options.UseForeColor = True
        Me.Label58.Location = New System.Drawing.Point(15, 23)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(0, 13)
        Me.Label58.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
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
        Me.btnCancel.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.Location = New System.Drawing.Point(622, 371)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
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
        Me.btnSave.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.Location = New System.Drawing.Point(542, 371)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'frmCaliberWebSettings
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(709, 410)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.tabWeb)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCaliberWebSettings"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Caliber Portal Settings"
        CType(Me.tabWeb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabWeb.ResumeLayout(False)
        Me.tpWOwners.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.chkAllowMMEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowMMEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArchitectural.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArchitectural, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMaintenance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCompliance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCompliance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAccounting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAccounting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlerts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoNotAllowMailingAddr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoNotAllowMailingAddr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowUpdateAcctInfo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowUpdateAcctInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoFixedItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoFixedItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpWClientContacts.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.btnGroupPermissions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBArchitectural.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBArchitectural, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBMaintenance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBInvoices.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBAlerts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBAllowUpdateAcctInfo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBAllowUpdateAcctInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBCompliance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBCompliance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSecurity.ResumeLayout(False)
        Me.tpSecurity.PerformLayout()
        CType(Me.btnOverwritePasswords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenerateUIDPWD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents tabWeb As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpWOwners As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents chkAlerts As ControlsLib.TGCheckBox
    Friend WithEvents chkDoNotAllowMailingAddr As ControlsLib.TGCheckBox
    Friend WithEvents chkAllowUpdateAcctInfo As ControlsLib.TGCheckBox
    Friend WithEvents chkArchitectural As ControlsLib.TGCheckBox
    Friend WithEvents chkMaintenance As ControlsLib.TGCheckBox
    Friend WithEvents chkCompliance As ControlsLib.TGCheckBox
    Friend WithEvents chkACH As ControlsLib.TGCheckBox
    Friend WithEvents chkAccounting As ControlsLib.TGCheckBox
    Friend WithEvents Label51 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tpSecurity As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnGenerateUIDPWD As ControlsLib.DJButton
    Friend WithEvents Label58 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tpWClientContacts As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Label69 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkBArchitectural As ControlsLib.TGCheckBox
    Friend WithEvents chkBMaintenance As ControlsLib.TGCheckBox
    Friend WithEvents chkBCompliance As ControlsLib.TGCheckBox
    Friend WithEvents chkBInvoices As ControlsLib.TGCheckBox
    Friend WithEvents chkBAlerts As ControlsLib.TGCheckBox
    Friend WithEvents chkBAllowUpdateAcctInfo As ControlsLib.TGCheckBox
    Friend WithEvents btnGroupPermissions As ControlsLib.DJButton
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Panel12 As Panel
    Friend WithEvents chkAllowMMEdit As ControlsLib.TGCheckBox
    Friend WithEvents chkNoFixedItems As ControlsLib.TGCheckBox
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOverwritePasswords As ControlsLib.DJButton
End Class
