<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEmailSettings
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmailSettings))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblRequired = New System.Windows.Forms.Label()
        Me.chkManagerEmail = New ControlsLib.TGCheckBox()
        Me.txtBody = New ControlsLib.BMMultiLineTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSubject = New ControlsLib.BMMultiLineTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkReturnReceipt = New ControlsLib.TGCheckBox()
        Me.txtCC = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtReplyTo = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFrom = New ControlsLib.DJTextBox()
        Me.txtDisplay = New ControlsLib.DJTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkUseUserEmail = New ControlsLib.TGCheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboTypes = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblReq4 = New System.Windows.Forms.Label()
        Me.lblReq5 = New System.Windows.Forms.Label()
        Me.lblReq6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.gbCredentials = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPassword = New ControlsLib.DJTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtUserName = New ControlsLib.DJTextBox()
        Me.lblReq3 = New System.Windows.Forms.Label()
        Me.lblReq2 = New System.Windows.Forms.Label()
        Me.lblReq1 = New System.Windows.Forms.Label()
        Me.chkTLS = New ControlsLib.TGCheckBox()
        Me.chkRequiresAuth = New ControlsLib.TGCheckBox()
        Me.chkSSL = New ControlsLib.TGCheckBox()
        Me.txtSMTPPortNumber = New ControlsLib.DJTextBox()
        Me.btnHelp = New ControlsLib.DJButton()
        Me.btnSendTest = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.txtSMTPServer = New ControlsLib.DJTextBox()
        Me.btnClearLocalEmailSettings = New DevExpress.XtraEditors.SimpleButton()
        Me.pbHelpEmailSettings = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chkManagerEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManagerEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBody.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReturnReceipt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReturnReceipt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReplyTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisplay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseUserEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseUserEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCredentials.SuspendLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTLS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTLS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequiresAuth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequiresAuth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSSL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSSL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSMTPPortNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSendTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSMTPServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpEmailSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(23, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "SMTP (outbound email) Server:"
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
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
        Me.ImageList1.Images.SetKeyName(11, "Help.png")
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblRequired)
        Me.GroupBox1.Controls.Add(Me.chkManagerEmail)
        Me.GroupBox1.Controls.Add(Me.txtBody)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtSubject)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.chkReturnReceipt)
        Me.GroupBox1.Controls.Add(Me.txtCC)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtReplyTo)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtFrom)
        Me.GroupBox1.Controls.Add(Me.txtDisplay)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.chkUseUserEmail)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboTypes)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblReq4)
        Me.GroupBox1.Controls.Add(Me.lblReq5)
        Me.GroupBox1.Controls.Add(Me.lblReq6)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 106)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(598, 347)
        Me.GroupBox1.TabIndex = 116
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Settings"
        '
        'lblRequired
        '
        Me.lblRequired.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRequired.AutoSize = True
        Me.lblRequired.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRequired.ForeColor = System.Drawing.Color.Red
        Me.lblRequired.Location = New System.Drawing.Point(16, 317)
        Me.lblRequired.Name = "lblRequired"
        Me.lblRequired.Size = New System.Drawing.Size(95, 25)
        Me.lblRequired.TabIndex = 136
        Me.lblRequired.Text = "*Required"
        '
        'chkManagerEmail
        '
        Me.chkManagerEmail.AutoCheck = False
        Me.chkManagerEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkManagerEmail.Enabled = False
        Me.chkManagerEmail.Location = New System.Drawing.Point(31, 119)
        Me.chkManagerEmail.Name = "chkManagerEmail"
        Me.chkManagerEmail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkManagerEmail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkManagerEmail.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkManagerEmail.Properties.AutoHeight = False
        Me.chkManagerEmail.Properties.Caption = "Use client manager email"
        Me.chkManagerEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkManagerEmail.Size = New System.Drawing.Size(154, 17)
        Me.chkManagerEmail.TabIndex = 131
        Me.chkManagerEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkManagerEmail.UseVisualStyleBackColor = False
        '
        'txtBody
        '
        Me.txtBody.AcceptsReturn = True
        Me.txtBody.AcceptsTab = False
        Me.txtBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBody.Location = New System.Drawing.Point(282, 133)
        Me.txtBody.MultiLine = True
        Me.txtBody.Name = "txtBody"
        Me.txtBody.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtBody.Size = New System.Drawing.Size(297, 188)
        Me.txtBody.TabIndex = 130
        Me.txtBody.WordWrap = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(280, 117)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 129
        Me.Label8.Text = "Body:"
        '
        'txtSubject
        '
        Me.txtSubject.AcceptsReturn = True
        Me.txtSubject.AcceptsTab = False
        Me.txtSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubject.Location = New System.Drawing.Point(283, 45)
        Me.txtSubject.MultiLine = True
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtSubject.Size = New System.Drawing.Size(297, 57)
        Me.txtSubject.TabIndex = 128
        Me.txtSubject.WordWrap = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(281, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 13)
        Me.Label7.TabIndex = 127
        Me.Label7.Text = "Subject:"
        '
        'chkReturnReceipt
        '
        Me.chkReturnReceipt.AutoCheck = False
        Me.chkReturnReceipt.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReturnReceipt.Location = New System.Drawing.Point(22, 297)
        Me.chkReturnReceipt.Name = "chkReturnReceipt"
        Me.chkReturnReceipt.Properties.Appearance.Options.UseTextOptions = True
        Me.chkReturnReceipt.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReturnReceipt.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkReturnReceipt.Properties.AutoHeight = False
        Me.chkReturnReceipt.Properties.Caption = "Request Return Receipt"
        Me.chkReturnReceipt.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReturnReceipt.Size = New System.Drawing.Size(147, 17)
        Me.chkReturnReceipt.TabIndex = 126
        Me.chkReturnReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReturnReceipt.UseVisualStyleBackColor = False
        '
        'txtCC
        '
        Me.txtCC.AcceptsReturn = False
        Me.txtCC.AutoCompleteCustomSource = Nothing
        Me.txtCC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCC.Location = New System.Drawing.Point(21, 261)
        Me.txtCC.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCC.Name = "txtCC"
        Me.txtCC.PasswordChar = ""
        Me.txtCC.ShortCutsEnabled = False
        Me.txtCC.Size = New System.Drawing.Size(226, 20)
        Me.txtCC.TabIndex = 125
        Me.txtCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 245)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(251, 13)
        Me.Label6.TabIndex = 124
        Me.Label6.Text = "CC: Addresses (separate multiple with semi-colon):"
        '
        'txtReplyTo
        '
        Me.txtReplyTo.AcceptsReturn = False
        Me.txtReplyTo.AutoCompleteCustomSource = Nothing
        Me.txtReplyTo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtReplyTo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtReplyTo.Location = New System.Drawing.Point(21, 209)
        Me.txtReplyTo.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtReplyTo.Name = "txtReplyTo"
        Me.txtReplyTo.PasswordChar = ""
        Me.txtReplyTo.ShortCutsEnabled = False
        Me.txtReplyTo.Size = New System.Drawing.Size(226, 20)
        Me.txtReplyTo.TabIndex = 123
        Me.txtReplyTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(19, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 122
        Me.Label5.Text = "Reply-To Address:"
        '
        'txtFrom
        '
        Me.txtFrom.AcceptsReturn = False
        Me.txtFrom.AutoCompleteCustomSource = Nothing
        Me.txtFrom.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFrom.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFrom.Location = New System.Drawing.Point(21, 73)
        Me.txtFrom.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.PasswordChar = ""
        Me.txtFrom.ShortCutsEnabled = False
        Me.txtFrom.Size = New System.Drawing.Size(226, 20)
        Me.txtFrom.TabIndex = 119
        Me.txtFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtDisplay
        '
        Me.txtDisplay.AcceptsReturn = False
        Me.txtDisplay.AutoCompleteCustomSource = Nothing
        Me.txtDisplay.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDisplay.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDisplay.Location = New System.Drawing.Point(21, 161)
        Me.txtDisplay.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDisplay.Name = "txtDisplay"
        Me.txtDisplay.PasswordChar = ""
        Me.txtDisplay.ShortCutsEnabled = False
        Me.txtDisplay.Size = New System.Drawing.Size(226, 20)
        Me.txtDisplay.TabIndex = 121
        Me.txtDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 145)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 13)
        Me.Label4.TabIndex = 120
        Me.Label4.Text = "Display From Name:"
        '
        'chkUseUserEmail
        '
        Me.chkUseUserEmail.AutoCheck = False
        Me.chkUseUserEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseUserEmail.Enabled = False
        Me.chkUseUserEmail.Location = New System.Drawing.Point(31, 99)
        Me.chkUseUserEmail.Name = "chkUseUserEmail"
        Me.chkUseUserEmail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseUserEmail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseUserEmail.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUseUserEmail.Properties.AutoHeight = False
        Me.chkUseUserEmail.Properties.Caption = "Use email address on user record"
        Me.chkUseUserEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseUserEmail.Size = New System.Drawing.Size(196, 17)
        Me.chkUseUserEmail.TabIndex = 118
        Me.chkUseUserEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseUserEmail.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 13)
        Me.Label3.TabIndex = 117
        Me.Label3.Text = "From Email Address:"
        '
        'cboTypes
        '
        Me.cboTypes.AutoCompleteCustomSource = resources.GetObject("cboTypes.AutoCompleteCustomSource")
        Me.cboTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypes.DropDownWidth = 0
        Me.cboTypes.DroppedDown = False
        Me.cboTypes.FormattingEnabled = False
        Me.cboTypes.Location = New System.Drawing.Point(59, 26)
        Me.cboTypes.MaxDropDownItems = 7
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTypes.Size = New System.Drawing.Size(121, 20)
        Me.cboTypes.Sorted = False
        Me.cboTypes.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Type:"
        '
        'lblReq4
        '
        Me.lblReq4.AutoSize = True
        Me.lblReq4.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReq4.ForeColor = System.Drawing.Color.Red
        Me.lblReq4.Location = New System.Drawing.Point(6, 24)
        Me.lblReq4.Name = "lblReq4"
        Me.lblReq4.Size = New System.Drawing.Size(20, 25)
        Me.lblReq4.TabIndex = 132
        Me.lblReq4.Text = "*"
        '
        'lblReq5
        '
        Me.lblReq5.AutoSize = True
        Me.lblReq5.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReq5.ForeColor = System.Drawing.Color.Red
        Me.lblReq5.Location = New System.Drawing.Point(6, 53)
        Me.lblReq5.Name = "lblReq5"
        Me.lblReq5.Size = New System.Drawing.Size(20, 25)
        Me.lblReq5.TabIndex = 133
        Me.lblReq5.Text = "*"
        '
        'lblReq6
        '
        Me.lblReq6.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReq6.ForeColor = System.Drawing.Color.Red
        Me.lblReq6.Location = New System.Drawing.Point(7, 141)
        Me.lblReq6.Name = "lblReq6"
        Me.lblReq6.Size = New System.Drawing.Size(16, 25)
        Me.lblReq6.TabIndex = 134
        Me.lblReq6.Text = "*"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(315, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 13)
        Me.Label9.TabIndex = 119
        Me.Label9.Text = "Port:"
        '
        'gbCredentials
        '
        Me.gbCredentials.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCredentials.BackColor = System.Drawing.Color.Transparent
        Me.gbCredentials.Controls.Add(Me.Label11)
        Me.gbCredentials.Controls.Add(Me.txtPassword)
        Me.gbCredentials.Controls.Add(Me.Label10)
        Me.gbCredentials.Controls.Add(Me.txtUserName)
        Me.gbCredentials.Controls.Add(Me.lblReq3)
        Me.gbCredentials.Controls.Add(Me.lblReq2)
        Me.gbCredentials.Enabled = False
        Me.gbCredentials.Location = New System.Drawing.Point(6, 55)
        Me.gbCredentials.Name = "gbCredentials"
        Me.gbCredentials.Size = New System.Drawing.Size(598, 50)
        Me.gbCredentials.TabIndex = 122
        Me.gbCredentials.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(320, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 13)
        Me.Label11.TabIndex = 124
        Me.Label11.Text = "Password:"
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = False
        Me.txtPassword.AutoCompleteCustomSource = Nothing
        Me.txtPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPassword.Location = New System.Drawing.Point(382, 16)
        Me.txtPassword.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.ShortCutsEnabled = False
        Me.txtPassword.Size = New System.Drawing.Size(210, 20)
        Me.txtPassword.TabIndex = 6
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(19, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 122
        Me.Label10.Text = "Username:"
        '
        'txtUserName
        '
        Me.txtUserName.AcceptsReturn = False
        Me.txtUserName.AutoCompleteCustomSource = Nothing
        Me.txtUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUserName.Location = New System.Drawing.Point(86, 18)
        Me.txtUserName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.PasswordChar = ""
        Me.txtUserName.ShortCutsEnabled = False
        Me.txtUserName.Size = New System.Drawing.Size(210, 20)
        Me.txtUserName.TabIndex = 5
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblReq3
        '
        Me.lblReq3.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReq3.ForeColor = System.Drawing.Color.Red
        Me.lblReq3.Location = New System.Drawing.Point(307, 15)
        Me.lblReq3.Name = "lblReq3"
        Me.lblReq3.Size = New System.Drawing.Size(17, 20)
        Me.lblReq3.TabIndex = 136
        Me.lblReq3.Text = "*"
        '
        'lblReq2
        '
        Me.lblReq2.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReq2.ForeColor = System.Drawing.Color.Red
        Me.lblReq2.Location = New System.Drawing.Point(6, 15)
        Me.lblReq2.Name = "lblReq2"
        Me.lblReq2.Size = New System.Drawing.Size(15, 20)
        Me.lblReq2.TabIndex = 135
        Me.lblReq2.Text = "*"
        '
        'lblReq1
        '
        Me.lblReq1.BackColor = System.Drawing.Color.Transparent
        Me.lblReq1.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReq1.ForeColor = System.Drawing.Color.Red
        Me.lblReq1.Location = New System.Drawing.Point(11, 1)
        Me.lblReq1.Name = "lblReq1"
        Me.lblReq1.Size = New System.Drawing.Size(15, 25)
        Me.lblReq1.TabIndex = 135
        Me.lblReq1.Text = "*"
        '
        'chkTLS
        '
        Me.chkTLS.AutoCheck = False
        Me.chkTLS.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTLS.Location = New System.Drawing.Point(450, 24)
        Me.chkTLS.Name = "chkTLS"
        Me.chkTLS.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTLS.Properties.Appearance.Options.UseBackColor = True
        Me.chkTLS.Properties.Appearance.Options.UseTextOptions = True
        Me.chkTLS.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTLS.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkTLS.Properties.AutoHeight = False
        Me.chkTLS.Properties.Caption = "Use TLS"
        Me.chkTLS.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTLS.Size = New System.Drawing.Size(64, 17)
        Me.chkTLS.TabIndex = 123
        Me.chkTLS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTLS.UseVisualStyleBackColor = False
        '
        'chkRequiresAuth
        '
        Me.chkRequiresAuth.AutoCheck = False
        Me.chkRequiresAuth.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRequiresAuth.Location = New System.Drawing.Point(7, 51)
        Me.chkRequiresAuth.Name = "chkRequiresAuth"
        Me.chkRequiresAuth.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRequiresAuth.Properties.Appearance.Options.UseBackColor = True
        Me.chkRequiresAuth.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRequiresAuth.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRequiresAuth.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkRequiresAuth.Properties.AutoHeight = False
        Me.chkRequiresAuth.Properties.Caption = "My outgoing mail server (SMTP) requires authentication."
        Me.chkRequiresAuth.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRequiresAuth.Size = New System.Drawing.Size(313, 17)
        Me.chkRequiresAuth.TabIndex = 4
        Me.chkRequiresAuth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRequiresAuth.UseVisualStyleBackColor = False
        '
        'chkSSL
        '
        Me.chkSSL.AutoCheck = False
        Me.chkSSL.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSSL.Location = New System.Drawing.Point(379, 24)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSSL.Properties.Appearance.Options.UseBackColor = True
        Me.chkSSL.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSSL.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSSL.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSSL.Properties.AutoHeight = False
        Me.chkSSL.Properties.Caption = "Use SSL"
        Me.chkSSL.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSSL.Size = New System.Drawing.Size(65, 17)
        Me.chkSSL.TabIndex = 3
        Me.chkSSL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSSL.UseVisualStyleBackColor = False
        '
        'txtSMTPPortNumber
        '
        Me.txtSMTPPortNumber.AcceptsReturn = False
        Me.txtSMTPPortNumber.AutoCompleteCustomSource = Nothing
        Me.txtSMTPPortNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSMTPPortNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSMTPPortNumber.EditValue = "25"
        Me.txtSMTPPortNumber.Location = New System.Drawing.Point(318, 22)
        Me.txtSMTPPortNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPPortNumber.Name = "txtSMTPPortNumber"
        Me.txtSMTPPortNumber.PasswordChar = ""
        Me.txtSMTPPortNumber.ShortCutsEnabled = False
        Me.txtSMTPPortNumber.Size = New System.Drawing.Size(55, 20)
        Me.txtSMTPPortNumber.TabIndex = 2
        Me.txtSMTPPortNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.ImageKey = ""
        Me.btnHelp.ImageOptions.ImageIndex = 11
        Me.btnHelp.ImageOptions.ImageList = Me.ImageList1
        Me.btnHelp.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnHelp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnHelp.Location = New System.Drawing.Point(135, 463)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(74, 27)
        Me.btnHelp.TabIndex = 118
        Me.btnHelp.Text = " Help"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'btnSendTest
        '
        Me.btnSendTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSendTest.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSendTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendTest.ImageKey = ""
        Me.btnSendTest.ImageOptions.ImageIndex = 10
        Me.btnSendTest.ImageOptions.ImageList = Me.ImageList1
        Me.btnSendTest.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSendTest.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSendTest.Location = New System.Drawing.Point(6, 463)
        Me.btnSendTest.Name = "btnSendTest"
        Me.btnSendTest.Size = New System.Drawing.Size(123, 27)
        Me.btnSendTest.TabIndex = 117
        Me.btnSendTest.Text = " Send Test Email"
        Me.btnSendTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendTest.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendTest.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSendTest.UseVisualStyleBackColor = False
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
        Me.btnSave.Location = New System.Drawing.Point(450, 463)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 115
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
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(530, 463)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 114
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'txtSMTPServer
        '
        Me.txtSMTPServer.AcceptsReturn = False
        Me.txtSMTPServer.AutoCompleteCustomSource = Nothing
        Me.txtSMTPServer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSMTPServer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSMTPServer.Location = New System.Drawing.Point(15, 21)
        Me.txtSMTPServer.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.txtSMTPServer.PasswordChar = ""
        Me.txtSMTPServer.ShortCutsEnabled = False
        Me.txtSMTPServer.Size = New System.Drawing.Size(287, 20)
        Me.txtSMTPServer.TabIndex = 1
        Me.txtSMTPServer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnClearLocalEmailSettings
        '
        Me.btnClearLocalEmailSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClearLocalEmailSettings.ImageOptions.Image = CType(resources.GetObject("btnClearLocalEmailSettings.ImageOptions.Image"), System.Drawing.Image)
        Me.btnClearLocalEmailSettings.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClearLocalEmailSettings.Location = New System.Drawing.Point(215, 463)
        Me.btnClearLocalEmailSettings.Name = "btnClearLocalEmailSettings"
        Me.btnClearLocalEmailSettings.Size = New System.Drawing.Size(144, 27)
        Me.btnClearLocalEmailSettings.TabIndex = 136
        Me.btnClearLocalEmailSettings.Text = "Clear Local Settings"
        '
        'pbHelpEmailSettings
        '
        Me.pbHelpEmailSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelpEmailSettings.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpEmailSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpEmailSettings.Image = CType(resources.GetObject("pbHelpEmailSettings.Image"), System.Drawing.Image)
        Me.pbHelpEmailSettings.Location = New System.Drawing.Point(584, 12)
        Me.pbHelpEmailSettings.Name = "pbHelpEmailSettings"
        Me.pbHelpEmailSettings.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpEmailSettings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpEmailSettings.TabIndex = 124
        Me.pbHelpEmailSettings.TabStop = False
        Me.pbHelpEmailSettings.Tag = "77"
        '
        'frmEmailSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(612, 497)
        Me.Controls.Add(Me.btnClearLocalEmailSettings)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbHelpEmailSettings)
        Me.Controls.Add(Me.chkTLS)
        Me.Controls.Add(Me.chkRequiresAuth)
        Me.Controls.Add(Me.gbCredentials)
        Me.Controls.Add(Me.chkSSL)
        Me.Controls.Add(Me.txtSMTPPortNumber)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnSendTest)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtSMTPServer)
        Me.Controls.Add(Me.lblReq1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(620, 527)
        Me.Name = "frmEmailSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Local Email Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.chkManagerEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManagerEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBody.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReturnReceipt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReturnReceipt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReplyTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisplay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseUserEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseUserEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCredentials.ResumeLayout(False)
        Me.gbCredentials.PerformLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTLS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTLS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequiresAuth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequiresAuth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSSL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSSL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSMTPPortNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSendTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSMTPServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpEmailSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPServer As ControlsLib.DJTextBox
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDisplay As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkUseUserEmail As ControlsLib.TGCheckBox
    Friend WithEvents txtFrom As ControlsLib.DJTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboTypes As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkReturnReceipt As ControlsLib.TGCheckBox
    Friend WithEvents txtCC As ControlsLib.DJTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtReplyTo As ControlsLib.DJTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBody As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnSendTest As ControlsLib.DJButton
    Friend WithEvents btnHelp As ControlsLib.DJButton
    Friend WithEvents chkManagerEmail As ControlsLib.TGCheckBox
    Friend WithEvents txtSMTPPortNumber As ControlsLib.DJTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkSSL As ControlsLib.TGCheckBox
    Friend WithEvents gbCredentials As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As ControlsLib.DJTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As ControlsLib.DJTextBox
    Friend WithEvents chkRequiresAuth As ControlsLib.TGCheckBox
    Friend WithEvents chkTLS As ControlsLib.TGCheckBox
    Friend WithEvents lblReq6 As System.Windows.Forms.Label
    Friend WithEvents lblReq5 As System.Windows.Forms.Label
    Friend WithEvents lblReq4 As System.Windows.Forms.Label
    Friend WithEvents lblReq1 As System.Windows.Forms.Label
    Friend WithEvents lblRequired As System.Windows.Forms.Label
    Friend WithEvents lblReq3 As System.Windows.Forms.Label
    Friend WithEvents lblReq2 As System.Windows.Forms.Label
    Friend WithEvents btnClearLocalEmailSettings As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pbHelpEmailSettings As System.Windows.Forms.PictureBox
End Class
