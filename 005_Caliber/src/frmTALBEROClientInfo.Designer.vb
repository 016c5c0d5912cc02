<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTALBEROClientInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTALBEROClientInfo))
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.txtHOALegalName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.txtHOATaxID = New DevExpress.XtraEditors.TextEdit()
        Me.chkExistingCustomer = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.txtHOABusinessEntityType = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.txtStateOfOrganizaion = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.txtHOAAlternateMailingAddress = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.txtLockboxID = New DevExpress.XtraEditors.TextEdit()
        Me.dtpLockboxLiveDate = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.txtNumberOfDoors = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEdit2 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbFrequency = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.btnBack = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.txtHOALegalName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHOATaxID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExistingCustomer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHOABusinessEntityType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStateOfOrganizaion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHOAAlternateMailingAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLockboxID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpLockboxLiveDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpLockboxLiveDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumberOfDoors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFrequency.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(12, 8)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(84, 13)
        Me.LabelControl8.TabIndex = 17
        Me.LabelControl8.Text = "HOA Legal Name:"
        '
        'txtHOALegalName
        '
        Me.txtHOALegalName.Location = New System.Drawing.Point(12, 25)
        Me.txtHOALegalName.Name = "txtHOALegalName"
        Me.txtHOALegalName.Size = New System.Drawing.Size(755, 20)
        Me.txtHOALegalName.TabIndex = 16
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(12, 47)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(61, 13)
        Me.LabelControl9.TabIndex = 19
        Me.LabelControl9.Text = "HOA Tax ID:"
        '
        'txtHOATaxID
        '
        Me.txtHOATaxID.Location = New System.Drawing.Point(12, 64)
        Me.txtHOATaxID.Name = "txtHOATaxID"
        Me.txtHOATaxID.Size = New System.Drawing.Size(194, 20)
        Me.txtHOATaxID.TabIndex = 18
        '
        'chkExistingCustomer
        '
        Me.chkExistingCustomer.Location = New System.Drawing.Point(638, 64)
        Me.chkExistingCustomer.Name = "chkExistingCustomer"
        Me.chkExistingCustomer.Properties.Caption = "Existing Customer"
        Me.chkExistingCustomer.Size = New System.Drawing.Size(129, 19)
        Me.chkExistingCustomer.TabIndex = 20
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(212, 47)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(128, 13)
        Me.LabelControl10.TabIndex = 22
        Me.LabelControl10.Text = "HOA Business Entity Type:"
        '
        'txtHOABusinessEntityType
        '
        Me.txtHOABusinessEntityType.EditValue = "Corporation"
        Me.txtHOABusinessEntityType.Location = New System.Drawing.Point(212, 64)
        Me.txtHOABusinessEntityType.Name = "txtHOABusinessEntityType"
        Me.txtHOABusinessEntityType.Size = New System.Drawing.Size(194, 20)
        Me.txtHOABusinessEntityType.TabIndex = 21
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(412, 47)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(107, 13)
        Me.LabelControl11.TabIndex = 24
        Me.LabelControl11.Text = "State of Organization:"
        '
        'txtStateOfOrganizaion
        '
        Me.txtStateOfOrganizaion.Location = New System.Drawing.Point(412, 64)
        Me.txtStateOfOrganizaion.Name = "txtStateOfOrganizaion"
        Me.txtStateOfOrganizaion.Size = New System.Drawing.Size(107, 20)
        Me.txtStateOfOrganizaion.TabIndex = 23
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(12, 87)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(151, 13)
        Me.LabelControl12.TabIndex = 26
        Me.LabelControl12.Text = "HOA Alternate Mailing Address:"
        '
        'txtHOAAlternateMailingAddress
        '
        Me.txtHOAAlternateMailingAddress.Location = New System.Drawing.Point(12, 104)
        Me.txtHOAAlternateMailingAddress.Name = "txtHOAAlternateMailingAddress"
        Me.txtHOAAlternateMailingAddress.Size = New System.Drawing.Size(755, 20)
        Me.txtHOAAlternateMailingAddress.TabIndex = 25
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(525, 47)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(97, 13)
        Me.LabelControl13.TabIndex = 28
        Me.LabelControl13.Text = "Lockbox ID Number:"
        '
        'txtLockboxID
        '
        Me.txtLockboxID.Location = New System.Drawing.Point(525, 64)
        Me.txtLockboxID.Name = "txtLockboxID"
        Me.txtLockboxID.Size = New System.Drawing.Size(107, 20)
        Me.txtLockboxID.TabIndex = 27
        '
        'dtpLockboxLiveDate
        '
        Me.dtpLockboxLiveDate.EditValue = Nothing
        Me.dtpLockboxLiveDate.Location = New System.Drawing.Point(12, 144)
        Me.dtpLockboxLiveDate.Name = "dtpLockboxLiveDate"
        Me.dtpLockboxLiveDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpLockboxLiveDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpLockboxLiveDate.Size = New System.Drawing.Size(119, 20)
        Me.dtpLockboxLiveDate.TabIndex = 29
        '
        'LabelControl14
        '
        Me.LabelControl14.Location = New System.Drawing.Point(12, 127)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(91, 13)
        Me.LabelControl14.TabIndex = 30
        Me.LabelControl14.Text = "Lockbox Live Date:"
        '
        'LabelControl15
        '
        Me.LabelControl15.Location = New System.Drawing.Point(137, 127)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(85, 13)
        Me.LabelControl15.TabIndex = 32
        Me.LabelControl15.Text = "Number of Doors:"
        '
        'txtNumberOfDoors
        '
        Me.txtNumberOfDoors.Location = New System.Drawing.Point(137, 144)
        Me.txtNumberOfDoors.Name = "txtNumberOfDoors"
        Me.txtNumberOfDoors.Size = New System.Drawing.Size(107, 20)
        Me.txtNumberOfDoors.TabIndex = 31
        '
        'LabelControl16
        '
        Me.LabelControl16.Location = New System.Drawing.Point(250, 127)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(127, 13)
        Me.LabelControl16.TabIndex = 34
        Me.LabelControl16.Text = "Average Amout Assessed:"
        '
        'TextEdit2
        '
        Me.TextEdit2.Location = New System.Drawing.Point(250, 144)
        Me.TextEdit2.Name = "TextEdit2"
        Me.TextEdit2.Size = New System.Drawing.Size(148, 20)
        Me.TextEdit2.TabIndex = 33
        '
        'LabelControl17
        '
        Me.LabelControl17.Location = New System.Drawing.Point(404, 127)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(115, 13)
        Me.LabelControl17.TabIndex = 36
        Me.LabelControl17.Text = "Assessment Frequency:"
        '
        'cmbFrequency
        '
        Me.cmbFrequency.Location = New System.Drawing.Point(404, 144)
        Me.cmbFrequency.Name = "cmbFrequency"
        Me.cmbFrequency.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFrequency.Properties.Items.AddRange(New Object() {"Monthly", "Quarterly", "Semi-Annually", "Annually"})
        Me.cmbFrequency.Size = New System.Drawing.Size(92, 20)
        Me.cmbFrequency.TabIndex = 37
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16"
        Me.btnCancel.Location = New System.Drawing.Point(693, 633)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 52
        Me.btnCancel.Text = "Cancel"
        '
        'btnNext
        '
        Me.btnNext.ImageOptions.ImageUri.Uri = "DoubleNext;Size16x16"
        Me.btnNext.Location = New System.Drawing.Point(615, 633)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(72, 27)
        Me.btnNext.TabIndex = 53
        Me.btnNext.Text = "Next"
        '
        'btnBack
        '
        Me.btnBack.ImageOptions.ImageUri.Uri = "DoublePrev;Size16x16"
        Me.btnBack.Location = New System.Drawing.Point(537, 633)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(72, 27)
        Me.btnBack.TabIndex = 54
        Me.btnBack.Text = "Back"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.txtHOALegalName)
        Me.PanelControl1.Controls.Add(Me.LabelControl8)
        Me.PanelControl1.Controls.Add(Me.txtHOATaxID)
        Me.PanelControl1.Controls.Add(Me.LabelControl9)
        Me.PanelControl1.Controls.Add(Me.cmbFrequency)
        Me.PanelControl1.Controls.Add(Me.chkExistingCustomer)
        Me.PanelControl1.Controls.Add(Me.LabelControl17)
        Me.PanelControl1.Controls.Add(Me.txtHOABusinessEntityType)
        Me.PanelControl1.Controls.Add(Me.LabelControl16)
        Me.PanelControl1.Controls.Add(Me.LabelControl10)
        Me.PanelControl1.Controls.Add(Me.TextEdit2)
        Me.PanelControl1.Controls.Add(Me.txtStateOfOrganizaion)
        Me.PanelControl1.Controls.Add(Me.LabelControl15)
        Me.PanelControl1.Controls.Add(Me.LabelControl11)
        Me.PanelControl1.Controls.Add(Me.txtNumberOfDoors)
        Me.PanelControl1.Controls.Add(Me.txtHOAAlternateMailingAddress)
        Me.PanelControl1.Controls.Add(Me.LabelControl14)
        Me.PanelControl1.Controls.Add(Me.LabelControl12)
        Me.PanelControl1.Controls.Add(Me.dtpLockboxLiveDate)
        Me.PanelControl1.Controls.Add(Me.txtLockboxID)
        Me.PanelControl1.Controls.Add(Me.LabelControl13)
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(778, 231)
        Me.PanelControl1.TabIndex = 55
        '
        'frmTALBEROClientInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 672)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Name = "frmTALBEROClientInfo"
        Me.Text = "frmTALBERONewAccountRequest"
        CType(Me.txtHOALegalName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHOATaxID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExistingCustomer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHOABusinessEntityType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStateOfOrganizaion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHOAAlternateMailingAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLockboxID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpLockboxLiveDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpLockboxLiveDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumberOfDoors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFrequency.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHOALegalName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHOATaxID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkExistingCustomer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHOABusinessEntityType As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtStateOfOrganizaion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHOAAlternateMailingAddress As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtLockboxID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents dtpLockboxLiveDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNumberOfDoors As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEdit2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbFrequency As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ImageList1 As Windows.Forms.ImageList
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnBack As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
End Class
