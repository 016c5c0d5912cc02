Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils.Behaviors

Namespace CaliberData
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDXConnectionSettings
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXConnectionSettings))
        Me.grpWebService = New DevExpress.XtraEditors.GroupControl()
        Me.btnTest = New DevExpress.XtraEditors.SimpleButton()
        Me.llWebAddress = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.chkUseSSL = New DevExpress.XtraEditors.CheckEdit()
        Me.lblASMXFile = New DevExpress.XtraEditors.LabelControl()
        Me.txtVirtualPath = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPort = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtWebServer = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.grpDirect = New DevExpress.XtraEditors.GroupControl()
        Me.btnTestDB = New DevExpress.XtraEditors.SimpleButton()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.txtUsername = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.txtDatabase = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.txtServer = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.rgConnectionType = New DevExpress.XtraEditors.RadioGroup()
        Me.btnAdv = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.grpBinaryServer = New DevExpress.XtraEditors.GroupControl()
        Me.btnTestBinary = New DevExpress.XtraEditors.SimpleButton()
        Me.txtBinaryServerPort = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.txtBinaryServer = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.BehaviorManager1 = New DevExpress.Utils.Behaviors.BehaviorManager(Me.components)
        CType(Me.grpWebService, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWebService.SuspendLayout()
        CType(Me.chkUseSSL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVirtualPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWebServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDirect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDirect.SuspendLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatabase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgConnectionType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBinaryServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBinaryServer.SuspendLayout()
        CType(Me.txtBinaryServerPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBinaryServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpWebService
        '
        Me.grpWebService.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpWebService.Controls.Add(Me.btnTest)
        Me.grpWebService.Controls.Add(Me.llWebAddress)
        Me.grpWebService.Controls.Add(Me.LabelControl5)
        Me.grpWebService.Controls.Add(Me.chkUseSSL)
        Me.grpWebService.Controls.Add(Me.lblASMXFile)
        Me.grpWebService.Controls.Add(Me.txtVirtualPath)
        Me.grpWebService.Controls.Add(Me.LabelControl3)
        Me.grpWebService.Controls.Add(Me.txtPort)
        Me.grpWebService.Controls.Add(Me.LabelControl2)
        Me.grpWebService.Controls.Add(Me.txtWebServer)
        Me.grpWebService.Controls.Add(Me.LabelControl1)
        Me.grpWebService.Location = New System.Drawing.Point(10, 7)
        Me.grpWebService.Name = "grpWebService"
        Me.grpWebService.Size = New System.Drawing.Size(488, 155)
        Me.grpWebService.TabIndex = 0
        Me.grpWebService.Text = "Mandatory Web Service Settings"
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTest.Location = New System.Drawing.Point(321, 124)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(161, 23)
        Me.btnTest.TabIndex = 17
        Me.btnTest.Text = "Test Web Service Connection"
        '
        'llWebAddress
        '
        Me.llWebAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llWebAddress.Appearance.Options.UseTextOptions = True
        Me.llWebAddress.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.llWebAddress.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.llWebAddress.AutoEllipsis = True
        Me.llWebAddress.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llWebAddress.Location = New System.Drawing.Point(21, 134)
        Me.llWebAddress.MaximumSize = New System.Drawing.Size(288, 13)
        Me.llWebAddress.Name = "llWebAddress"
        Me.llWebAddress.Size = New System.Drawing.Size(273, 13)
        Me.llWebAddress.TabIndex = 12
        Me.llWebAddress.Text = "http://<server><:port>/<virtual path>/wsCaliber.asmx"
        '
        'LabelControl5
        '
        Me.LabelControl5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelControl5.Location = New System.Drawing.Point(21, 116)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(68, 13)
        Me.LabelControl5.TabIndex = 11
        Me.LabelControl5.Text = "Web Address:"
        '
        'chkUseSSL
        '
        Me.chkUseSSL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUseSSL.Location = New System.Drawing.Point(417, 90)
        Me.chkUseSSL.Name = "chkUseSSL"
        Me.chkUseSSL.Properties.Caption = "Use SSL"
        Me.chkUseSSL.Size = New System.Drawing.Size(75, 20)
        Me.chkUseSSL.TabIndex = 10
        '
        'lblASMXFile
        '
        Me.lblASMXFile.Location = New System.Drawing.Point(204, 93)
        Me.lblASMXFile.Name = "lblASMXFile"
        Me.lblASMXFile.Size = New System.Drawing.Size(79, 13)
        Me.lblASMXFile.TabIndex = 9
        Me.lblASMXFile.Text = "/wsCaliber.asmx"
        '
        'txtVirtualPath
        '
        Me.txtVirtualPath.Location = New System.Drawing.Point(21, 90)
        Me.txtVirtualPath.Name = "txtVirtualPath"
        Me.txtVirtualPath.Size = New System.Drawing.Size(177, 20)
        Me.txtVirtualPath.TabIndex = 8
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(21, 74)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(59, 13)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "Virtual Path:"
        '
        'txtPort
        '
        Me.txtPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPort.Location = New System.Drawing.Point(440, 46)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(42, 20)
        Me.txtPort.TabIndex = 6
        '
        'LabelControl2
        '
        Me.LabelControl2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl2.Location = New System.Drawing.Point(440, 30)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(24, 13)
        Me.LabelControl2.TabIndex = 5
        Me.LabelControl2.Text = "Port:"
        '
        'txtWebServer
        '
        Me.txtWebServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWebServer.Location = New System.Drawing.Point(21, 46)
        Me.txtWebServer.Name = "txtWebServer"
        Me.txtWebServer.Size = New System.Drawing.Size(413, 20)
        Me.txtWebServer.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(21, 30)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(134, 13)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Server Name or IP Address:"
        '
        'grpDirect
        '
        Me.grpDirect.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.grpDirect.Controls.Add(Me.btnTestDB)
        Me.grpDirect.Controls.Add(Me.txtPassword)
        Me.grpDirect.Controls.Add(Me.LabelControl9)
        Me.grpDirect.Controls.Add(Me.txtUsername)
        Me.grpDirect.Controls.Add(Me.LabelControl8)
        Me.grpDirect.Controls.Add(Me.txtDatabase)
        Me.grpDirect.Controls.Add(Me.LabelControl7)
        Me.grpDirect.Controls.Add(Me.txtServer)
        Me.grpDirect.Controls.Add(Me.LabelControl6)
        Me.grpDirect.Enabled = False
        Me.grpDirect.Location = New System.Drawing.Point(10, 417)
        Me.grpDirect.Name = "grpDirect"
        Me.grpDirect.Size = New System.Drawing.Size(488, 115)
        Me.grpDirect.TabIndex = 2
        Me.grpDirect.Text = "Direct Database Connection Settings"
        '
        'btnTestDB
        '
        Me.btnTestDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTestDB.Location = New System.Drawing.Point(321, 84)
        Me.btnTestDB.Name = "btnTestDB"
        Me.btnTestDB.Size = New System.Drawing.Size(161, 23)
        Me.btnTestDB.TabIndex = 18
        Me.btnTestDB.Text = "Test Database Connection"
        '
        'txtPassword
        '
        Me.txtPassword.EditValue = "<password>"
        Me.txtPassword.Location = New System.Drawing.Point(77, 81)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.Size = New System.Drawing.Size(97, 20)
        Me.txtPassword.TabIndex = 16
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(21, 84)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl9.TabIndex = 15
        Me.LabelControl9.Text = "Password:"
        '
        'txtUsername
        '
        Me.txtUsername.EditValue = "AppDbUser"
        Me.txtUsername.Location = New System.Drawing.Point(77, 55)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(97, 20)
        Me.txtUsername.TabIndex = 14
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(21, 58)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl8.TabIndex = 13
        Me.LabelControl8.Text = "Username:"
        '
        'txtDatabase
        '
        Me.txtDatabase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatabase.Location = New System.Drawing.Point(321, 29)
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Size = New System.Drawing.Size(161, 20)
        Me.txtDatabase.TabIndex = 12
        '
        'LabelControl7
        '
        Me.LabelControl7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl7.Location = New System.Drawing.Point(265, 32)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl7.TabIndex = 11
        Me.LabelControl7.Text = "Database:"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(77, 29)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(161, 20)
        Me.txtServer.TabIndex = 10
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(21, 32)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(36, 13)
        Me.LabelControl6.TabIndex = 9
        Me.LabelControl6.Text = "Server:"
        '
        'rgConnectionType
        '
        Me.rgConnectionType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rgConnectionType.Location = New System.Drawing.Point(10, 274)
        Me.rgConnectionType.Name = "rgConnectionType"
        Me.rgConnectionType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Only connect to database via WEB SERVICE"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Only connect to database via DIRECT CONNECTION"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Connect via DIRECT CONNECTION first, then WEB SERVICE if direct connection is not available"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Only connect to database via Binary Service"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Connect via BINARY SERVICE first, then WEB SERVICE if binary connection is not availab" & _
                    "le")})
        Me.rgConnectionType.Size = New System.Drawing.Size(488, 142)
        Me.rgConnectionType.TabIndex = 0
        '
        'btnAdv
        '
        Me.btnAdv.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdv.Location = New System.Drawing.Point(10, 541)
        Me.btnAdv.Name = "btnAdv"
        Me.btnAdv.Size = New System.Drawing.Size(61, 23)
        Me.btnAdv.TabIndex = 19
        Me.btnAdv.Text = "Adv..."
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Enabled = False
        Me.btnSave.Location = New System.Drawing.Point(372, 541)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(60, 23)
        Me.btnSave.TabIndex = 20
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(438, 541)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 23)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "Cancel"
        '
        'grpBinaryServer
        '
        Me.grpBinaryServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpBinaryServer.Controls.Add(Me.btnTestBinary)
        Me.grpBinaryServer.Controls.Add(Me.txtBinaryServerPort)
        Me.grpBinaryServer.Controls.Add(Me.LabelControl12)
        Me.grpBinaryServer.Controls.Add(Me.txtBinaryServer)
        Me.grpBinaryServer.Controls.Add(Me.LabelControl13)
        Me.grpBinaryServer.Location = New System.Drawing.Point(10, 168)
        Me.grpBinaryServer.Name = "grpBinaryServer"
        Me.grpBinaryServer.Size = New System.Drawing.Size(488, 100)
        Me.grpBinaryServer.TabIndex = 22
        Me.grpBinaryServer.Text = "Mandatory Binary Service Settings"
        '
        'btnTestBinary
        '
        Me.btnTestBinary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTestBinary.Location = New System.Drawing.Point(322, 72)
        Me.btnTestBinary.Name = "btnTestBinary"
        Me.btnTestBinary.Size = New System.Drawing.Size(161, 23)
        Me.btnTestBinary.TabIndex = 17
        Me.btnTestBinary.Text = "Test Binary Service Connection"
        '
        'txtBinaryServerPort
        '
        Me.txtBinaryServerPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBinaryServerPort.Location = New System.Drawing.Point(440, 46)
        Me.txtBinaryServerPort.Name = "txtBinaryServerPort"
        Me.txtBinaryServerPort.Size = New System.Drawing.Size(42, 20)
        Me.txtBinaryServerPort.TabIndex = 6
        '
        'LabelControl12
        '
        Me.LabelControl12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl12.Location = New System.Drawing.Point(440, 30)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(24, 13)
        Me.LabelControl12.TabIndex = 5
        Me.LabelControl12.Text = "Port:"
        '
        'txtBinaryServer
        '
        Me.txtBinaryServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBinaryServer.Location = New System.Drawing.Point(21, 46)
        Me.txtBinaryServer.Name = "txtBinaryServer"
        Me.txtBinaryServer.Size = New System.Drawing.Size(413, 20)
        Me.txtBinaryServer.TabIndex = 4
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(21, 30)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(134, 13)
        Me.LabelControl13.TabIndex = 3
        Me.LabelControl13.Text = "Server Name or IP Address:"
        '
        'frmDXConnectionSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(507, 571)
        Me.Controls.Add(Me.grpBinaryServer)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnAdv)
        Me.Controls.Add(Me.grpWebService)
        Me.Controls.Add(Me.grpDirect)
        Me.Controls.Add(Me.rgConnectionType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("frmDXConnectionSettings.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDXConnectionSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Connection Settings"
        CType(Me.grpWebService, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWebService.ResumeLayout(False)
        Me.grpWebService.PerformLayout()
        CType(Me.chkUseSSL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVirtualPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWebServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDirect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDirect.ResumeLayout(False)
        Me.grpDirect.PerformLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatabase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgConnectionType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBinaryServer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBinaryServer.ResumeLayout(False)
        Me.grpBinaryServer.PerformLayout()
        CType(Me.txtBinaryServerPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBinaryServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpWebService As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpDirect As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rgConnectionType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtVirtualPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPort As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtWebServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblASMXFile As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkUseSSL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents llWebAddress As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDatabase As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnTest As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTestDB As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUsername As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnAdv As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpBinaryServer As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnTestBinary As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtBinaryServerPort As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBinaryServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BehaviorManager1 As DevExpress.Utils.Behaviors.BehaviorManager
End Class
End Namespace
