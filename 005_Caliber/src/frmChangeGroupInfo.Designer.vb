<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeGroupInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeGroupInfo))
        Me.cboGroupTypes = New ControlsLib.BMComboBox()
        Me.txtGroupName = New ControlsLib.DJTextBox()
        Me.txtGroupCode = New ControlsLib.DJTextBox()
        Me.llDelType = New ControlsLib.DJLinkLabel()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.cmbCostCenters = New ControlsLib.BMComboBox()
        Me.btnAssignments = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.llAddCC = New ControlsLib.DJLinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbGroupACHAccount = New ControlsLib.BMComboBox()
        Me.chkUseBankingOverrides = New ControlsLib.TGCheckBox()
        Me.pnlOverrides = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlOverrides.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboGroupTypes
        '
        Me.cboGroupTypes.BackColor = System.Drawing.Color.White
        Me.cboGroupTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroupTypes.FormattingEnabled = True
        Me.cboGroupTypes.Location = New System.Drawing.Point(84, 75)
        Me.cboGroupTypes.Name = "cboGroupTypes"
        Me.cboGroupTypes.Size = New System.Drawing.Size(214, 21)
        Me.cboGroupTypes.TabIndex = 3
        '
        'txtGroupName
        '
        Me.txtGroupName.BackColor = System.Drawing.Color.White
        Me.txtGroupName.Location = New System.Drawing.Point(6, 25)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(431, 20)
        Me.txtGroupName.TabIndex = 1
        '
        'txtGroupCode
        '
        Me.txtGroupCode.BackColor = System.Drawing.Color.White
        Me.txtGroupCode.Location = New System.Drawing.Point(6, 74)
        Me.txtGroupCode.Name = "txtGroupCode"
        Me.txtGroupCode.Size = New System.Drawing.Size(72, 20)
        Me.txtGroupCode.TabIndex = 2
        '
        'llDelType
        '
        Me.llDelType.AutoSize = True
        Me.llDelType.BackColor = System.Drawing.Color.DarkRed
        Me.llDelType.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.llDelType.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llDelType.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.llDelType.LinkColor = System.Drawing.Color.White
        Me.llDelType.Location = New System.Drawing.Point(304, 80)
        Me.llDelType.Name = "llDelType"
        Me.llDelType.Size = New System.Drawing.Size(25, 14)
        Me.llDelType.TabIndex = 7
        Me.llDelType.TabStop = True
        Me.llDelType.Text = "DEL"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(283, 172)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = " Save"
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
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "group.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(363, 172)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'cmbCostCenters
        '
        Me.cmbCostCenters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCostCenters.FormattingEnabled = True
        Me.cmbCostCenters.Location = New System.Drawing.Point(6, 121)
        Me.cmbCostCenters.Name = "cmbCostCenters"
        Me.cmbCostCenters.Size = New System.Drawing.Size(292, 21)
        Me.cmbCostCenters.TabIndex = 8
        '
        'btnAssignments
        '
        Me.btnAssignments.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAssignments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAssignments.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAssignments.ImageIndex = 5
        Me.btnAssignments.ImageList = Me.ImageList1
        Me.btnAssignments.Location = New System.Drawing.Point(337, 69)
        Me.btnAssignments.Name = "btnAssignments"
        Me.btnAssignments.Size = New System.Drawing.Size(100, 27)
        Me.btnAssignments.TabIndex = 111
        Me.btnAssignments.Text = "Assignments"
        Me.btnAssignments.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAssignments.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 112
        Me.Label1.Text = "Name:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 113
        Me.Label2.Text = "Code:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(81, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 114
        Me.Label3.Text = "Type of Group:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 115
        Me.Label4.Text = "Cost Center:"
        '
        'llAddCC
        '
        Me.llAddCC.ActiveLinkColor = System.Drawing.Color.Green
        Me.llAddCC.AutoSize = True
        Me.llAddCC.BackColor = System.Drawing.Color.DarkGreen
        Me.llAddCC.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.llAddCC.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llAddCC.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.llAddCC.LinkColor = System.Drawing.Color.White
        Me.llAddCC.Location = New System.Drawing.Point(304, 126)
        Me.llAddCC.Name = "llAddCC"
        Me.llAddCC.Size = New System.Drawing.Size(27, 14)
        Me.llAddCC.TabIndex = 116
        Me.llAddCC.TabStop = True
        Me.llAddCC.Text = "ADD"
        Me.llAddCC.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(5, 65)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(280, 13)
        Me.Label6.TabIndex = 120
        Me.Label6.Text = "Group Primary Bank Account Override (ACH Account):"
        '
        'cmbGroupACHAccount
        '
        Me.cmbGroupACHAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroupACHAccount.FormattingEnabled = True
        Me.cmbGroupACHAccount.Location = New System.Drawing.Point(5, 81)
        Me.cmbGroupACHAccount.Name = "cmbGroupACHAccount"
        Me.cmbGroupACHAccount.Size = New System.Drawing.Size(420, 21)
        Me.cmbGroupACHAccount.TabIndex = 119
        '
        'chkUseBankingOverrides
        '
        Me.chkUseBankingOverrides.AutoSize = True
        Me.chkUseBankingOverrides.Location = New System.Drawing.Point(6, 213)
        Me.chkUseBankingOverrides.Name = "chkUseBankingOverrides"
        Me.chkUseBankingOverrides.Size = New System.Drawing.Size(207, 17)
        Me.chkUseBankingOverrides.TabIndex = 121
        Me.chkUseBankingOverrides.Text = "Use Group Bank Account Overrides"
        Me.chkUseBankingOverrides.UseVisualStyleBackColor = False
        Me.chkUseBankingOverrides.Visible = False
        '
        'pnlOverrides
        '
        Me.pnlOverrides.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlOverrides.BackColor = System.Drawing.Color.Transparent
        Me.pnlOverrides.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOverrides.Controls.Add(Me.Label6)
        Me.pnlOverrides.Controls.Add(Me.cmbGroupACHAccount)
        Me.pnlOverrides.Enabled = False
        Me.pnlOverrides.Location = New System.Drawing.Point(6, 236)
        Me.pnlOverrides.Name = "pnlOverrides"
        Me.pnlOverrides.Size = New System.Drawing.Size(431, 129)
        Me.pnlOverrides.TabIndex = 122
        Me.pnlOverrides.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.DarkRed
        Me.Label7.Location = New System.Drawing.Point(3, 166)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(434, 44)
        Me.Label7.TabIndex = 123
        Me.Label7.Text = resources.GetString("Label7.Text")
        Me.Label7.Visible = False
        '
        'frmChangeGroupInfo
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(444, 214)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.pnlOverrides)
        Me.Controls.Add(Me.chkUseBankingOverrides)
        Me.Controls.Add(Me.llAddCC)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnAssignments)
        Me.Controls.Add(Me.cmbCostCenters)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.cboGroupTypes)
        Me.Controls.Add(Me.txtGroupName)
        Me.Controls.Add(Me.txtGroupCode)
        Me.Controls.Add(Me.llDelType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChangeGroupInfo"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Group Info"
        Me.pnlOverrides.ResumeLayout(False)
        Me.pnlOverrides.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cboGroupTypes As ControlsLib.BMComboBox
    Private WithEvents txtGroupName As ControlsLib.DJTextBox
    Private WithEvents txtGroupCode As ControlsLib.DJTextBox
    Private WithEvents llDelType As ControlsLib.DJLinkLabel
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents cmbCostCenters As ControlsLib.BMComboBox
    Private WithEvents btnAssignments As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents llAddCC As ControlsLib.DJLinkLabel
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents cmbGroupACHAccount As ControlsLib.BMComboBox
    Friend WithEvents chkUseBankingOverrides As ControlsLib.TGCheckBox
    Friend WithEvents pnlOverrides As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
