Namespace CaliberData
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.chkSavePassword = New ControlsLib.TGCheckBox()
        Me.chkSaveUserID = New ControlsLib.TGCheckBox()
        Me.txtUserName = New DevExpress.XtraEditors.TextEdit()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.Label2 = New DevExpress.XtraEditors.LabelControl()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.btnLogin = New ControlsLib.DJButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnlBack = New DevExpress.XtraEditors.PanelControl()
        Me.btnClearCache = New ControlsLib.DJButton()
        Me.btnLoginSSO = New ControlsLib.DJButton()
        Me.lblConnection = New DevExpress.XtraEditors.LabelControl()
        CType(Me.chkSavePassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSavePassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveUserID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBack.SuspendLayout()
        CType(Me.btnClearCache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLoginSSO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkSavePassword
        '
        Me.chkSavePassword.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkSavePassword.AutoCheck = False
        Me.chkSavePassword.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSavePassword.Location = New System.Drawing.Point(153, 225)
        Me.chkSavePassword.Name = "chkSavePassword"
        Me.chkSavePassword.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSavePassword.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSavePassword.Properties.Appearance.Options.UseBackColor = True
        Me.chkSavePassword.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSavePassword.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSavePassword.Properties.Caption = "Save Password"
        Me.chkSavePassword.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSavePassword.Size = New System.Drawing.Size(99, 20)
        Me.chkSavePassword.TabIndex = 4
        Me.chkSavePassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSavePassword.UseVisualStyleBackColor = False
        '
        'chkSaveUserID
        '
        Me.chkSaveUserID.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkSaveUserID.AutoCheck = False
        Me.chkSaveUserID.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveUserID.Location = New System.Drawing.Point(83, 225)
        Me.chkSaveUserID.Name = "chkSaveUserID"
        Me.chkSaveUserID.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSaveUserID.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveUserID.Properties.Appearance.Options.UseBackColor = True
        Me.chkSaveUserID.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSaveUserID.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSaveUserID.Properties.Caption = "Save User ID"
        Me.chkSaveUserID.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSaveUserID.Size = New System.Drawing.Size(89, 20)
        Me.chkSaveUserID.TabIndex = 3
        Me.chkSaveUserID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveUserID.UseVisualStyleBackColor = False
        '
        'txtUserName
        '
        Me.txtUserName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.Location = New System.Drawing.Point(153, 170)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txtUserName.Properties.Appearance.Options.UseFont = True
        Me.txtUserName.Size = New System.Drawing.Size(93, 20)
        Me.txtUserName.TabIndex = 1
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.EditValue = ""
        Me.txtPassword.Location = New System.Drawing.Point(153, 196)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txtPassword.Properties.Appearance.Options.UseFont = True
        Me.txtPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.Size = New System.Drawing.Size(93, 20)
        Me.txtPassword.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "SecurityLock.png")
        Me.ImageList1.Images.SetKeyName(1, "SecurityLock.png")
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(83, 170)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "USERNAME:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Appearance.Options.UseBackColor = True
        Me.Label2.Location = New System.Drawing.Point(83, 196)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "PASSWORD:"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(1, 146)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 0
        '
        'btnLogin
        '
        Me.btnLogin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnLogin.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLogin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLogin.ImageKey = ""
        Me.btnLogin.ImageOptions.Image = CType(resources.GetObject("btnLogin.ImageOptions.Image"), System.Drawing.Image)
        Me.btnLogin.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnLogin.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnLogin.Location = New System.Drawing.Point(119, 255)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(93, 34)
        Me.btnLogin.TabIndex = 10
        Me.btnLogin.Text = "LOGIN"
        Me.btnLogin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLogin.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLogin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnLogin.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = My.Resources.Resources.CaliberLogo
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(317, 146)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'pnlBack
        '
        Me.pnlBack.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlBack.Controls.Add(Me.btnClearCache)
        Me.pnlBack.Controls.Add(Me.btnLoginSSO)
        Me.pnlBack.Controls.Add(Me.lblConnection)
        Me.pnlBack.Controls.Add(Me.PictureBox1)
        Me.pnlBack.Controls.Add(Me.Label2)
        Me.pnlBack.Controls.Add(Me.btnLogin)
        Me.pnlBack.Controls.Add(Me.chkSavePassword)
        Me.pnlBack.Controls.Add(Me.Label3)
        Me.pnlBack.Controls.Add(Me.chkSaveUserID)
        Me.pnlBack.Controls.Add(Me.Label1)
        Me.pnlBack.Controls.Add(Me.txtPassword)
        Me.pnlBack.Controls.Add(Me.txtUserName)
        Me.pnlBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBack.Location = New System.Drawing.Point(0, 0)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Size = New System.Drawing.Size(323, 365)
        Me.pnlBack.TabIndex = 12
        '
        'btnClearCache
        '
        Me.btnClearCache.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnClearCache.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearCache.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearCache.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearCache.ImageKey = ""
        Me.btnClearCache.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClearCache.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClearCache.Location = New System.Drawing.Point(98, 335)
        Me.btnClearCache.Name = "btnClearCache"
        Me.btnClearCache.Size = New System.Drawing.Size(133, 34)
        Me.btnClearCache.TabIndex = 13
        Me.btnClearCache.Text = "Clear Login Cache"
        Me.btnClearCache.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearCache.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearCache.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClearCache.UseVisualStyleBackColor = False
        Me.btnClearCache.Visible = False
        '
        'btnLoginSSO
        '
        Me.btnLoginSSO.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnLoginSSO.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoginSSO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoginSSO.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoginSSO.ImageKey = ""
        Me.btnLoginSSO.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnLoginSSO.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnLoginSSO.Location = New System.Drawing.Point(98, 295)
        Me.btnLoginSSO.Name = "btnLoginSSO"
        Me.btnLoginSSO.Size = New System.Drawing.Size(133, 34)
        Me.btnLoginSSO.TabIndex = 12
        Me.btnLoginSSO.Text = "Login with Manager"
        Me.btnLoginSSO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoginSSO.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoginSSO.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnLoginSSO.UseVisualStyleBackColor = False
        Me.btnLoginSSO.Visible = False
        '
        'lblConnection
        '
        Me.lblConnection.Location = New System.Drawing.Point(3, 338)
        Me.lblConnection.Name = "lblConnection"
        Me.lblConnection.Size = New System.Drawing.Size(64, 13)
        Me.lblConnection.TabIndex = 11
        Me.lblConnection.Text = "lblConnection"
        '
        'frmLogin
        '
        Me.AcceptButton = Me.btnLogin
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(323, 365)
        Me.Controls.Add(Me.pnlBack)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Glow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("frmLogin.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Caliber Desktop Login"
        Me.TopMost = True
        CType(Me.chkSavePassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSavePassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveUserID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveUserID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBack.ResumeLayout(False)
        Me.pnlBack.PerformLayout()
        CType(Me.btnClearCache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLoginSSO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkSavePassword As ControlsLib.TGCheckBox
    Friend WithEvents chkSaveUserID As ControlsLib.TGCheckBox
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnLogin As ControlsLib.DJButton
    Friend WithEvents pnlBack As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblConnection As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnLoginSSO As ControlsLib.DJButton
    Friend WithEvents btnClearCache As ControlsLib.DJButton
    Public sbMain As ToolStripStatusLabel
    Public pbMain As ToolStripProgressBar
    Public sbUser As ToolStripStatusLabel
    Public StatusStrip As StatusStrip
End Class
End Namespace
