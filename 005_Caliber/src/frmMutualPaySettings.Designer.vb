<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMutualPaySettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMutualPaySettings))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUserName = New ControlsLib.DJTextBox()
        Me.txtPassword = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.txtClientID = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtClientSecret = New ControlsLib.DJTextBox()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.lblUrl = New System.Windows.Forms.Label()
        Me.txtUrl = New ControlsLib.DJTextBox()
        Me.CheckEditPaymentType = New DevExpress.XtraEditors.CheckEdit()
        Me.txtAAClientSecret = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAAClientID = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClientID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClientSecret.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.txtUrl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditPaymentType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAAClientSecret.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAAClientID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Username:"
        '
        'txtUserName
        '
        Me.txtUserName.AcceptsReturn = False
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.AutoCompleteCustomSource = Nothing
        Me.txtUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUserName.Location = New System.Drawing.Point(88, 15)
        Me.txtUserName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.PasswordChar = ""
        Me.txtUserName.ShortCutsEnabled = False
        Me.txtUserName.Size = New System.Drawing.Size(333, 20)
        Me.txtUserName.TabIndex = 1
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = False
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.AutoCompleteCustomSource = Nothing
        Me.txtPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPassword.Location = New System.Drawing.Point(88, 41)
        Me.txtPassword.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.ShortCutsEnabled = False
        Me.txtPassword.Size = New System.Drawing.Size(333, 20)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Password:"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.Image = CType(resources.GetObject("btnSave.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.MiddleRight
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(268, 168)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Image = CType(resources.GetObject("btnCancel.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.MiddleRight
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(348, 168)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtClientID
        '
        Me.txtClientID.AcceptsReturn = False
        Me.txtClientID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClientID.AutoCompleteCustomSource = Nothing
        Me.txtClientID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtClientID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtClientID.Location = New System.Drawing.Point(88, 67)
        Me.txtClientID.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtClientID.Name = "txtClientID"
        Me.txtClientID.PasswordChar = "*"
        Me.txtClientID.Properties.UseSystemPasswordChar = True
        Me.txtClientID.ShortCutsEnabled = False
        Me.txtClientID.Size = New System.Drawing.Size(333, 20)
        Me.txtClientID.TabIndex = 3
        Me.txtClientID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Client ID:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(12, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Client Secret:"
        '
        'txtClientSecret
        '
        Me.txtClientSecret.AcceptsReturn = False
        Me.txtClientSecret.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClientSecret.AutoCompleteCustomSource = Nothing
        Me.txtClientSecret.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtClientSecret.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtClientSecret.Location = New System.Drawing.Point(88, 93)
        Me.txtClientSecret.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtClientSecret.Name = "txtClientSecret"
        Me.txtClientSecret.PasswordChar = "*"
        Me.txtClientSecret.Properties.UseSystemPasswordChar = True
        Me.txtClientSecret.ShortCutsEnabled = False
        Me.txtClientSecret.Size = New System.Drawing.Size(333, 20)
        Me.txtClientSecret.TabIndex = 4
        Me.txtClientSecret.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.Size = New System.Drawing.Size(437, 162)
        Me.XtraTabControl1.TabIndex = 11
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage2, Me.XtraTabPage1})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.txtClientSecret)
        Me.XtraTabPage1.Controls.Add(Me.Label4)
        Me.XtraTabPage1.Controls.Add(Me.txtClientID)
        Me.XtraTabPage1.Controls.Add(Me.Label3)
        Me.XtraTabPage1.Controls.Add(Me.txtPassword)
        Me.XtraTabPage1.Controls.Add(Me.Label2)
        Me.XtraTabPage1.Controls.Add(Me.txtUserName)
        Me.XtraTabPage1.Controls.Add(Me.Label1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(435, 137)
        Me.XtraTabPage1.Text = "Vendor Pay Settings"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.lblUrl)
        Me.XtraTabPage2.Controls.Add(Me.txtUrl)
        Me.XtraTabPage2.Controls.Add(Me.CheckEditPaymentType)
        Me.XtraTabPage2.Controls.Add(Me.txtAAClientSecret)
        Me.XtraTabPage2.Controls.Add(Me.Label5)
        Me.XtraTabPage2.Controls.Add(Me.txtAAClientID)
        Me.XtraTabPage2.Controls.Add(Me.Label6)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(435, 137)
        Me.XtraTabPage2.Text = "Advanced Integration Settings"
        '
        'lblUrl
        '
        Me.lblUrl.AutoSize = True
        Me.lblUrl.Location = New System.Drawing.Point(11, 70)
        Me.lblUrl.Name = "lblUrl"
        Me.lblUrl.Size = New System.Drawing.Size(50, 13)
        Me.lblUrl.TabIndex = 18
        Me.lblUrl.Text = "Base Url:"
        '
        'txtUrl
        '
        Me.txtUrl.AcceptsReturn = False
        Me.txtUrl.AutoCompleteCustomSource = Nothing
        Me.txtUrl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUrl.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUrl.Location = New System.Drawing.Point(88, 67)
        Me.txtUrl.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.PasswordChar = ""
        Me.txtUrl.ShortCutsEnabled = False
        Me.txtUrl.Size = New System.Drawing.Size(333, 20)
        Me.txtUrl.TabIndex = 7
        Me.txtUrl.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'CheckEditPaymentType
        '
        Me.CheckEditPaymentType.Location = New System.Drawing.Point(169, 102)
        Me.CheckEditPaymentType.Name = "CheckEditPaymentType"
        Me.CheckEditPaymentType.Properties.Caption = "Enable MutualPay Payment Type for Vendor Pay"
        Me.CheckEditPaymentType.Size = New System.Drawing.Size(254, 20)
        Me.CheckEditPaymentType.TabIndex = 8
        '
        'txtAAClientSecret
        '
        Me.txtAAClientSecret.AcceptsReturn = False
        Me.txtAAClientSecret.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAAClientSecret.AutoCompleteCustomSource = Nothing
        Me.txtAAClientSecret.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAAClientSecret.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAAClientSecret.Location = New System.Drawing.Point(88, 41)
        Me.txtAAClientSecret.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAAClientSecret.Name = "txtAAClientSecret"
        Me.txtAAClientSecret.PasswordChar = "*"
        Me.txtAAClientSecret.Properties.UseSystemPasswordChar = True
        Me.txtAAClientSecret.ShortCutsEnabled = False
        Me.txtAAClientSecret.Size = New System.Drawing.Size(333, 20)
        Me.txtAAClientSecret.TabIndex = 6
        Me.txtAAClientSecret.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(12, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Client Secret:"
        '
        'txtAAClientID
        '
        Me.txtAAClientID.AcceptsReturn = False
        Me.txtAAClientID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAAClientID.AutoCompleteCustomSource = Nothing
        Me.txtAAClientID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAAClientID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAAClientID.Location = New System.Drawing.Point(88, 15)
        Me.txtAAClientID.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAAClientID.Name = "txtAAClientID"
        Me.txtAAClientID.PasswordChar = ""
        Me.txtAAClientID.ShortCutsEnabled = False
        Me.txtAAClientID.Size = New System.Drawing.Size(333, 20)
        Me.txtAAClientID.TabIndex = 5
        Me.txtAAClientID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(12, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Client ID:"
        '
        'frmMutualPaySettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(436, 207)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(399, 211)
        Me.Name = "frmMutualPaySettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "First Citizens Bank Settings"
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClientID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClientSecret.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage1.PerformLayout()
        Me.XtraTabPage2.ResumeLayout(False)
        Me.XtraTabPage2.PerformLayout()
        CType(Me.txtUrl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditPaymentType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAAClientSecret.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAAClientID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As ControlsLib.DJTextBox
    Friend WithEvents txtPassword As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents txtClientID As ControlsLib.DJTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtClientSecret As ControlsLib.DJTextBox
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents txtAAClientSecret As ControlsLib.DJTextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtAAClientID As ControlsLib.DJTextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents CheckEditPaymentType As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblUrl As Label
    Friend WithEvents txtUrl As ControlsLib.DJTextBox
End Class
