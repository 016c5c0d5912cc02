<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlertSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlertSettings))
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkEnablePopup = New ControlsLib.TGCheckBox()
        Me.pnlOptions = New DevExpress.XtraEditors.PanelControl()
        Me.txtMaxDisplayed = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDisplayTime = New ControlsLib.DJTextBox()
        Me.lblDisplayTime = New System.Windows.Forms.Label()
        Me.txtAlertIntervals = New ControlsLib.DJTextBox()
        Me.lblAlertIntervals = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.tTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkEnableAlerts = New ControlsLib.TGCheckBox()
        Me.pnlAlerts = New DevExpress.XtraEditors.PanelControl()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnablePopup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnablePopup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptions.SuspendLayout()
        CType(Me.txtMaxDisplayed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisplayTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAlertIntervals.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableAlerts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAlerts.SuspendLayout()
        Me.SuspendLayout()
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
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(58, 194)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ClosePreviewHS.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(138, 194)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkEnablePopup
        '
        Me.chkEnablePopup.AutoCheck = False
        Me.chkEnablePopup.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnablePopup.Location = New System.Drawing.Point(3, 29)
        Me.chkEnablePopup.Name = "chkEnablePopup"
        Me.chkEnablePopup.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkEnablePopup.Properties.Appearance.Options.UseBackColor = True
        Me.chkEnablePopup.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnablePopup.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkEnablePopup.Properties.AutoHeight = False
        Me.chkEnablePopup.Properties.Caption = "Enable Popup Notifications"
        Me.chkEnablePopup.Size = New System.Drawing.Size(153, 17)
        Me.chkEnablePopup.TabIndex = 2
        Me.chkEnablePopup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tTip.SetToolTip(Me.chkEnablePopup, "This option determines if popup alerts will be displayed or not.")
        Me.chkEnablePopup.UseVisualStyleBackColor = False
        '
        'pnlOptions
        '
        Me.pnlOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlOptions.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlOptions.Appearance.Options.UseBackColor = True
        Me.pnlOptions.Controls.Add(Me.txtMaxDisplayed)
        Me.pnlOptions.Controls.Add(Me.Label1)
        Me.pnlOptions.Controls.Add(Me.txtDisplayTime)
        Me.pnlOptions.Controls.Add(Me.lblDisplayTime)
        Me.pnlOptions.Location = New System.Drawing.Point(3, 52)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(194, 76)
        Me.pnlOptions.TabIndex = 3
        '
        'txtMaxDisplayed
        '
        Me.txtMaxDisplayed.AcceptsReturn = False
        Me.txtMaxDisplayed.AutoCompleteCustomSource = Nothing
        Me.txtMaxDisplayed.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMaxDisplayed.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMaxDisplayed.Location = New System.Drawing.Point(120, 16)
        Me.txtMaxDisplayed.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMaxDisplayed.Name = "txtMaxDisplayed"
        Me.txtMaxDisplayed.PasswordChar = ""
        Me.txtMaxDisplayed.ShortCutsEnabled = False
        Me.txtMaxDisplayed.Size = New System.Drawing.Size(47, 20)
        Me.txtMaxDisplayed.TabIndex = 4
        Me.txtMaxDisplayed.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-2, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Max Displayed Alerts:"
        Me.tTip.SetToolTip(Me.Label1, "This value will indicate how many alerts you wish" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to have displayed on" & _
                " your screen simultaneously." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The lowest possible value for this" & _
                " setting is 1.")
        '
        'txtDisplayTime
        '
        Me.txtDisplayTime.AcceptsReturn = False
        Me.txtDisplayTime.AutoCompleteCustomSource = Nothing
        Me.txtDisplayTime.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDisplayTime.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDisplayTime.Location = New System.Drawing.Point(120, 43)
        Me.txtDisplayTime.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDisplayTime.Name = "txtDisplayTime"
        Me.txtDisplayTime.PasswordChar = ""
        Me.txtDisplayTime.ShortCutsEnabled = False
        Me.txtDisplayTime.Size = New System.Drawing.Size(47, 20)
        Me.txtDisplayTime.TabIndex = 2
        Me.txtDisplayTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblDisplayTime
        '
        Me.lblDisplayTime.AutoSize = True
        Me.lblDisplayTime.BackColor = System.Drawing.Color.Transparent
        Me.lblDisplayTime.Location = New System.Drawing.Point(41, 46)
        Me.lblDisplayTime.Name = "lblDisplayTime"
        Me.lblDisplayTime.Size = New System.Drawing.Size(70, 13)
        Me.lblDisplayTime.TabIndex = 1
        Me.lblDisplayTime.Text = "Display Time:"
        Me.tTip.SetToolTip(Me.lblDisplayTime, "This value determines how long a popup alert will stay open" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "before closing on its" & _
                " own if you have checked the auto hide" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "option. The lowest possible va" & _
                "lue for this field is 10 seconds.")
        '
        'txtAlertIntervals
        '
        Me.txtAlertIntervals.AcceptsReturn = False
        Me.txtAlertIntervals.AutoCompleteCustomSource = Nothing
        Me.txtAlertIntervals.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAlertIntervals.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAlertIntervals.Location = New System.Drawing.Point(86, 3)
        Me.txtAlertIntervals.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAlertIntervals.Name = "txtAlertIntervals"
        Me.txtAlertIntervals.PasswordChar = ""
        Me.txtAlertIntervals.ShortCutsEnabled = False
        Me.txtAlertIntervals.Size = New System.Drawing.Size(47, 20)
        Me.txtAlertIntervals.TabIndex = 11
        Me.txtAlertIntervals.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblAlertIntervals
        '
        Me.lblAlertIntervals.AutoSize = True
        Me.lblAlertIntervals.BackColor = System.Drawing.Color.Transparent
        Me.lblAlertIntervals.Location = New System.Drawing.Point(0, 6)
        Me.lblAlertIntervals.Name = "lblAlertIntervals"
        Me.lblAlertIntervals.Size = New System.Drawing.Size(80, 13)
        Me.lblAlertIntervals.TabIndex = 10
        Me.lblAlertIntervals.Text = "Alert Intervals:"
        Me.tTip.SetToolTip(Me.lblAlertIntervals, "This value determines how long Caliber will wait before checking" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for new alerts. The lo" & _
                "west possible value for this is 30 seconds.")
        '
        'lblTime
        '
        Me.lblTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTime.AutoSize = True
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Location = New System.Drawing.Point(3, 131)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(171, 13)
        Me.lblTime.TabIndex = 12
        Me.lblTime.Text = "*Units of time must be in seconds."
        '
        'chkEnableAlerts
        '
        Me.chkEnableAlerts.AutoCheck = False
        Me.chkEnableAlerts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableAlerts.EditValue = True
        Me.chkEnableAlerts.Location = New System.Drawing.Point(12, 12)
        Me.chkEnableAlerts.Name = "chkEnableAlerts"
        Me.chkEnableAlerts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkEnableAlerts.Properties.Appearance.Options.UseBackColor = True
        Me.chkEnableAlerts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnableAlerts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkEnableAlerts.Properties.AutoHeight = False
        Me.chkEnableAlerts.Properties.Caption = "Enable Alerts"
        Me.chkEnableAlerts.Size = New System.Drawing.Size(89, 17)
        Me.chkEnableAlerts.TabIndex = 13
        Me.chkEnableAlerts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tTip.SetToolTip(Me.chkEnableAlerts, "Checking this option will allow you to enable" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or disable all alerts in Calib" & _
                "er.")
        Me.chkEnableAlerts.UseVisualStyleBackColor = False
        '
        'pnlAlerts
        '
        Me.pnlAlerts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlAlerts.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlAlerts.Appearance.Options.UseBackColor = True
        Me.pnlAlerts.Controls.Add(Me.chkEnablePopup)
        Me.pnlAlerts.Controls.Add(Me.txtAlertIntervals)
        Me.pnlAlerts.Controls.Add(Me.lblAlertIntervals)
        Me.pnlAlerts.Controls.Add(Me.lblTime)
        Me.pnlAlerts.Controls.Add(Me.pnlOptions)
        Me.pnlAlerts.Location = New System.Drawing.Point(12, 38)
        Me.pnlAlerts.Name = "pnlAlerts"
        Me.pnlAlerts.Size = New System.Drawing.Size(200, 150)
        Me.pnlAlerts.TabIndex = 5
        '
        'frmAlertSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 229)
        Me.Controls.Add(Me.chkEnableAlerts)
        Me.Controls.Add(Me.pnlAlerts)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(240, 268)
        Me.Name = "frmAlertSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alert Settings"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnablePopup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnablePopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptions.ResumeLayout(False)
        Me.pnlOptions.PerformLayout()
        CType(Me.txtMaxDisplayed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisplayTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAlertIntervals.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableAlerts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlerts.ResumeLayout(False)
        Me.pnlAlerts.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkEnablePopup As ControlsLib.TGCheckBox
    Friend WithEvents pnlOptions As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtDisplayTime As ControlsLib.DJTextBox
    Friend WithEvents lblDisplayTime As System.Windows.Forms.Label
    Friend WithEvents txtAlertIntervals As ControlsLib.DJTextBox
    Friend WithEvents lblAlertIntervals As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents tTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtMaxDisplayed As ControlsLib.DJTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlAlerts As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkEnableAlerts As ControlsLib.TGCheckBox
End Class
