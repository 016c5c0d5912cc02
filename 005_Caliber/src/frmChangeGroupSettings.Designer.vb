<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeGroupSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeGroupSettings))
        btnCancel = New ControlsLib.DJButton()
        btnSave = New ControlsLib.DJButton()
        llDelUnitsSingular = New ControlsLib.DJLinkLabel()
        llDelUnitsPlural = New ControlsLib.DJLinkLabel()
        cboUnitNamesSingular = New ControlsLib.BMComboBox()
        cboUnitNamesPlural = New ControlsLib.BMComboBox()
        chkCustomSMTPServer = New ControlsLib.TGCheckBox()
        Label40 = New Label()
        txtEmailSMTPHost = New ControlsLib.DJTextBox()
        chkTrackInspectorRoutes = New ControlsLib.TGCheckBox()
        chkEnableGPS = New ControlsLib.TGCheckBox()
        Label1 = New Label()
        Label4 = New Label()
        SuspendLayout()
        ' 
        ' btnCancel
        ' 
        btnCancel.BackColor = SystemColors.Control
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Location = New Point(250, 287)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(59, 23)
        btnCancel.TabIndex = 2
        btnCancel.Text = "Cancel"
        btnCancel.UseVisualStyleBackColor = False
        ' 
        ' btnSave
        ' 
        btnSave.BackColor = SystemColors.Control
        btnSave.Location = New Point(185, 287)
        btnSave.Name = "btnSave"
        btnSave.Size = New Size(59, 23)
        btnSave.TabIndex = 1
        btnSave.Text = "Save"
        btnSave.UseVisualStyleBackColor = False
        ' 
        ' llDelUnitsSingular
        ' 
        llDelUnitsSingular.AutoSize = True
        llDelUnitsSingular.BackColor = Color.DarkRed
        llDelUnitsSingular.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        llDelUnitsSingular.Font = New Font("Arial", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        llDelUnitsSingular.LinkBehavior = LinkBehavior.NeverUnderline
        llDelUnitsSingular.LinkColor = Color.White
        llDelUnitsSingular.Location = New Point(194, 105)
        llDelUnitsSingular.Name = "llDelUnitsSingular"
        llDelUnitsSingular.Size = New Size(25, 14)
        llDelUnitsSingular.TabIndex = 6
        llDelUnitsSingular.TabStop = True
        llDelUnitsSingular.Text = "DEL"
        llDelUnitsSingular.Visible = False
        ' 
        ' llDelUnitsPlural
        ' 
        llDelUnitsPlural.AutoSize = True
        llDelUnitsPlural.BackColor = Color.DarkRed
        llDelUnitsPlural.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        llDelUnitsPlural.Font = New Font("Arial", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        llDelUnitsPlural.LinkBehavior = LinkBehavior.NeverUnderline
        llDelUnitsPlural.LinkColor = Color.White
        llDelUnitsPlural.Location = New Point(194, 39)
        llDelUnitsPlural.Name = "llDelUnitsPlural"
        llDelUnitsPlural.Size = New Size(25, 14)
        llDelUnitsPlural.TabIndex = 4
        llDelUnitsPlural.TabStop = True
        llDelUnitsPlural.Text = "DEL"
        llDelUnitsPlural.Visible = False
        ' 
        ' cboUnitNamesSingular
        ' 
        cboUnitNamesSingular.BackColor = Color.White
        cboUnitNamesSingular.DropDownStyle = ComboBoxStyle.DropDownList
        cboUnitNamesSingular.FormattingEnabled = True
        cboUnitNamesSingular.Location = New Point(9, 101)
        cboUnitNamesSingular.Name = "cboUnitNamesSingular"
        cboUnitNamesSingular.Size = New Size(179, 21)
        cboUnitNamesSingular.TabIndex = 5
        ' 
        ' cboUnitNamesPlural
        ' 
        cboUnitNamesPlural.BackColor = Color.White
        cboUnitNamesPlural.DropDownStyle = ComboBoxStyle.DropDownList
        cboUnitNamesPlural.FormattingEnabled = True
        cboUnitNamesPlural.Location = New Point(9, 35)
        cboUnitNamesPlural.Name = "cboUnitNamesPlural"
        cboUnitNamesPlural.Size = New Size(179, 21)
        cboUnitNamesPlural.TabIndex = 3
        ' 
        ' chkCustomSMTPServer
        ' 
        chkCustomSMTPServer.AutoSize = True
        chkCustomSMTPServer.BackColor = Color.Transparent
        chkCustomSMTPServer.Location = New Point(9, 145)
        chkCustomSMTPServer.Name = "chkCustomSMTPServer"
        chkCustomSMTPServer.Size = New Size(151, 17)
        chkCustomSMTPServer.TabIndex = 7
        chkCustomSMTPServer.Text = "Use Custom SMTP Server"
        chkCustomSMTPServer.UseVisualStyleBackColor = False
        ' 
        ' Label40
        ' 
        Label40.AutoSize = True
        Label40.BackColor = Color.Transparent
        Label40.Location = New Point(30, 169)
        Label40.Name = "Label40"
        Label40.Size = New Size(179, 13)
        Label40.TabIndex = 87
        Label40.Text = "SMTP Host (outgoing mail server):"
        ' 
        ' txtEmailSMTPHost
        ' 
        txtEmailSMTPHost.Enabled = False
        txtEmailSMTPHost.Location = New Point(33, 185)
        txtEmailSMTPHost.Name = "txtEmailSMTPHost"
        txtEmailSMTPHost.Size = New Size(276, 20)
        txtEmailSMTPHost.TabIndex = 8
        ' 
        ' chkTrackInspectorRoutes
        ' 
        chkTrackInspectorRoutes.AutoSize = True
        chkTrackInspectorRoutes.BackColor = Color.Transparent
        chkTrackInspectorRoutes.Enabled = False
        chkTrackInspectorRoutes.Location = New Point(33, 254)
        chkTrackInspectorRoutes.Name = "chkTrackInspectorRoutes"
        chkTrackInspectorRoutes.Size = New Size(139, 17)
        chkTrackInspectorRoutes.TabIndex = 10
        chkTrackInspectorRoutes.Text = "Track inspector routes"
        chkTrackInspectorRoutes.UseVisualStyleBackColor = False
        ' 
        ' chkEnableGPS
        ' 
        chkEnableGPS.AutoSize = True
        chkEnableGPS.BackColor = Color.Transparent
        chkEnableGPS.Location = New Point(9, 231)
        chkEnableGPS.Name = "chkEnableGPS"
        chkEnableGPS.Size = New Size(211, 17)
        chkEnableGPS.TabIndex = 9
        chkEnableGPS.Text = "Enable GPS (must have a plat image)"
        chkEnableGPS.UseVisualStyleBackColor = False
        ' 
        ' Label1
        ' 
        Label1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Label1.BackColor = Color.Transparent
        Label1.Location = New Point(6, 5)
        Label1.Name = "Label1"
        Label1.Size = New Size(299, 27)
        Label1.TabIndex = 92
        Label1.Text = "When referring to 'Dwellings' (plural) in this [Group], use the following term instead:"
        ' 
        ' Label4
        ' 
        Label4.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Label4.BackColor = Color.Transparent
        Label4.Location = New Point(6, 68)
        Label4.Name = "Label4"
        Label4.Size = New Size(299, 30)
        Label4.TabIndex = 93
        Label4.Text = "When referring to 'Dwelling' (singular) in this [Group], use the following term inst" &
    "ead:"
        ' 
        ' frmChangeGroupSettings
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(315, 317)
        Controls.Add(Label4)
        Controls.Add(Label1)
        Controls.Add(chkTrackInspectorRoutes)
        Controls.Add(chkEnableGPS)
        Controls.Add(chkCustomSMTPServer)
        Controls.Add(Label40)
        Controls.Add(txtEmailSMTPHost)
        Controls.Add(llDelUnitsSingular)
        Controls.Add(llDelUnitsPlural)
        Controls.Add(cboUnitNamesSingular)
        Controls.Add(cboUnitNamesPlural)
        Controls.Add(btnCancel)
        Controls.Add(btnSave)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Name = "frmChangeGroupSettings"
        ShowIcon = False
        SizeGripStyle = SizeGripStyle.Hide
        StartPosition = FormStartPosition.CenterScreen
        Text = "Change Group Settings"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents llDelUnitsSingular As ControlsLib.DJLinkLabel
    Friend WithEvents llDelUnitsPlural As ControlsLib.DJLinkLabel
    Friend WithEvents cboUnitNamesSingular As ControlsLib.BMComboBox
    Friend WithEvents cboUnitNamesPlural As ControlsLib.BMComboBox
    Friend WithEvents chkCustomSMTPServer As ControlsLib.TGCheckBox
    Friend WithEvents Label40 As Label
    Friend WithEvents txtEmailSMTPHost As ControlsLib.DJTextBox
    Friend WithEvents chkTrackInspectorRoutes As ControlsLib.TGCheckBox
    Friend WithEvents chkEnableGPS As ControlsLib.TGCheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
End Class
