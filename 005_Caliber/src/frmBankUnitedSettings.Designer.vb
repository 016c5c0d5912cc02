<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBankUnitedSettings
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBankUnitedSettings))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.pnlAuthorize = New System.Windows.Forms.Panel()
        Me.lblAuthError = New System.Windows.Forms.Label()
        Me.lblAuthText = New System.Windows.Forms.Label()
        Me.btnAuthorize = New System.Windows.Forms.Button()
        Me.wvMain = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.pnlConfiguration = New System.Windows.Forms.Panel()
        Me.lblUrl = New System.Windows.Forms.Label()
        Me.lblClientSecret = New System.Windows.Forms.Label()
        Me.lblClientId = New System.Windows.Forms.Label()
        Me.txtUrl = New System.Windows.Forms.TextBox()
        Me.txtClientSecret = New System.Windows.Forms.TextBox()
        Me.txtClientId = New System.Windows.Forms.TextBox()
        Me.lblAuthSuccess = New System.Windows.Forms.Label()
        Me.lblTaskAgentSuccess = New System.Windows.Forms.Label()
        Me.pnlAuthorize.SuspendLayout()
        CType(Me.wvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConfiguration.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(433, 126)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'pnlAuthorize
        '
        Me.pnlAuthorize.Controls.Add(Me.lblAuthError)
        Me.pnlAuthorize.Controls.Add(Me.lblTaskAgentSuccess)
        Me.pnlAuthorize.Controls.Add(Me.lblAuthSuccess)
        Me.pnlAuthorize.Controls.Add(Me.lblAuthText)
        Me.pnlAuthorize.Location = New System.Drawing.Point(0, 0)
        Me.pnlAuthorize.Name = "pnlAuthorize"
        Me.pnlAuthorize.Size = New System.Drawing.Size(524, 120)
        Me.pnlAuthorize.TabIndex = 10
        '
        'lblAuthError
        '
        Me.lblAuthError.AutoSize = True
        Me.lblAuthError.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAuthError.Location = New System.Drawing.Point(67, 92)
        Me.lblAuthError.Name = "lblAuthError"
        Me.lblAuthError.Size = New System.Drawing.Size(422, 13)
        Me.lblAuthError.TabIndex = 2
        Me.lblAuthError.Text = "An error occurred while connecting with the bank. Please try again or contact Sup" &
    "port."
        Me.lblAuthError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAuthText
        '
        Me.lblAuthText.AutoSize = True
        Me.lblAuthText.Location = New System.Drawing.Point(40, 8)
        Me.lblAuthText.Name = "lblAuthText"
        Me.lblAuthText.Size = New System.Drawing.Size(449, 39)
        Me.lblAuthText.TabIndex = 0
        Me.lblAuthText.Text = resources.GetString("lblAuthText.Text")
        Me.lblAuthText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAuthorize
        '
        Me.btnAuthorize.Location = New System.Drawing.Point(11, 126)
        Me.btnAuthorize.Name = "btnAuthorize"
        Me.btnAuthorize.Size = New System.Drawing.Size(75, 23)
        Me.btnAuthorize.TabIndex = 0
        Me.btnAuthorize.Text = "Authorize"
        Me.btnAuthorize.UseVisualStyleBackColor = True
        '
        'wvMain
        '
        Me.wvMain.AllowExternalDrop = True
        Me.wvMain.CreationProperties = Nothing
        Me.wvMain.DefaultBackgroundColor = System.Drawing.Color.White
        Me.wvMain.Location = New System.Drawing.Point(0, 0)
        Me.wvMain.Name = "wvMain"
        Me.wvMain.Size = New System.Drawing.Size(524, 859)
        Me.wvMain.TabIndex = 11
        Me.wvMain.Visible = False
        Me.wvMain.ZoomFactor = 1.0R
        '
        'pnlConfiguration
        '
        Me.pnlConfiguration.Controls.Add(Me.lblUrl)
        Me.pnlConfiguration.Controls.Add(Me.lblClientSecret)
        Me.pnlConfiguration.Controls.Add(Me.lblClientId)
        Me.pnlConfiguration.Controls.Add(Me.txtUrl)
        Me.pnlConfiguration.Controls.Add(Me.txtClientSecret)
        Me.pnlConfiguration.Controls.Add(Me.txtClientId)
        Me.pnlConfiguration.Location = New System.Drawing.Point(0, 173)
        Me.pnlConfiguration.Name = "pnlConfiguration"
        Me.pnlConfiguration.Size = New System.Drawing.Size(521, 138)
        Me.pnlConfiguration.TabIndex = 8
        Me.pnlConfiguration.Visible = False
        '
        'lblUrl
        '
        Me.lblUrl.AutoSize = True
        Me.lblUrl.Location = New System.Drawing.Point(19, 101)
        Me.lblUrl.Name = "lblUrl"
        Me.lblUrl.Size = New System.Drawing.Size(29, 13)
        Me.lblUrl.TabIndex = 5
        Me.lblUrl.Text = "URL"
        '
        'lblClientSecret
        '
        Me.lblClientSecret.AutoSize = True
        Me.lblClientSecret.Location = New System.Drawing.Point(19, 66)
        Me.lblClientSecret.Name = "lblClientSecret"
        Me.lblClientSecret.Size = New System.Drawing.Size(67, 13)
        Me.lblClientSecret.TabIndex = 4
        Me.lblClientSecret.Text = "Client Secret"
        '
        'lblClientId
        '
        Me.lblClientId.AutoSize = True
        Me.lblClientId.Location = New System.Drawing.Point(19, 33)
        Me.lblClientId.Name = "lblClientId"
        Me.lblClientId.Size = New System.Drawing.Size(47, 13)
        Me.lblClientId.TabIndex = 3
        Me.lblClientId.Text = "Client ID"
        '
        'txtUrl
        '
        Me.txtUrl.Enabled = False
        Me.txtUrl.Location = New System.Drawing.Point(102, 94)
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(387, 20)
        Me.txtUrl.TabIndex = 2
        '
        'txtClientSecret
        '
        Me.txtClientSecret.Location = New System.Drawing.Point(102, 59)
        Me.txtClientSecret.Name = "txtClientSecret"
        Me.txtClientSecret.Size = New System.Drawing.Size(387, 20)
        Me.txtClientSecret.TabIndex = 1
        Me.txtClientSecret.UseSystemPasswordChar = True
        '
        'txtClientId
        '
        Me.txtClientId.Location = New System.Drawing.Point(102, 26)
        Me.txtClientId.Name = "txtClientId"
        Me.txtClientId.Size = New System.Drawing.Size(387, 20)
        Me.txtClientId.TabIndex = 0
        '
        'lblAuthSuccess
        '
        Me.lblAuthSuccess.AutoSize = True
        Me.lblAuthSuccess.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAuthSuccess.Location = New System.Drawing.Point(155, 92)
        Me.lblAuthSuccess.Name = "lblAuthSuccess"
        Me.lblAuthSuccess.Size = New System.Drawing.Size(206, 13)
        Me.lblAuthSuccess.TabIndex = 1
        Me.lblAuthSuccess.Text = "Caliber is authorized to connect to Bank United, NA"
        Me.lblAuthSuccess.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTaskAgentSuccess
        '
        Me.lblTaskAgentSuccess.AutoSize = True
        Me.lblTaskAgentSuccess.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTaskAgentSuccess.Location = New System.Drawing.Point(141, 92)
        Me.lblTaskAgentSuccess.Name = "lblTaskAgentSuccess"
        Me.lblTaskAgentSuccess.Size = New System.Drawing.Size(251, 13)
        Me.lblTaskAgentSuccess.TabIndex = 3
        Me.lblTaskAgentSuccess.Text = "The Task Agent is authorized to connect to Bank United, NA"
        Me.lblTaskAgentSuccess.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTaskAgentSuccess.Visible = False
        '
        'frmBankUnitedSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 154)
        Me.Controls.Add(Me.pnlConfiguration)
        Me.Controls.Add(Me.btnAuthorize)
        Me.Controls.Add(Me.pnlAuthorize)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.wvMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmBankUnitedSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bank United, NA Settings"
        Me.pnlAuthorize.ResumeLayout(False)
        Me.pnlAuthorize.PerformLayout()
        CType(Me.wvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConfiguration.ResumeLayout(False)
        Me.pnlConfiguration.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As Button
    Friend WithEvents pnlAuthorize As Panel
    Friend WithEvents btnAuthorize As Button
    Friend WithEvents wvMain As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents pnlConfiguration As Panel
    Friend WithEvents txtClientSecret As TextBox
    Friend WithEvents txtClientId As TextBox
    Friend WithEvents lblClientId As Label
    Friend WithEvents txtUrl As TextBox
    Friend WithEvents lblUrl As Label
    Friend WithEvents lblClientSecret As Label
    Friend WithEvents lblAuthText As Label
    Friend WithEvents lblAuthError As Label
    Friend WithEvents lblTaskAgentSuccess As Label
    Friend WithEvents lblAuthSuccess As Label
End Class
