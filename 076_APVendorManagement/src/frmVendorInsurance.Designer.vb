<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendorInsurance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendorInsurance))
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboTypes = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCompany = New ControlsLib.DJTextBox()
        Me.txtPolicyNumber = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dpExpiration = New ControlsLib.BMDatePicker()
        Me.chkHold = New ControlsLib.TGCheckBox()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPolicyNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpExpiration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpExpiration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpExpiration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(104, 245)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 43
        Me.btnSave.Text = " Save"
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
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(184, 245)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 44
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Insurance Type:"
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
        Me.cboTypes.Items.Add("Liability")
        Me.cboTypes.Items.Add("Worker's Compensation")
        Me.cboTypes.Location = New System.Drawing.Point(99, 8)
        Me.cboTypes.MaxDropDownItems = 7
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTypes.Size = New System.Drawing.Size(152, 20)
        Me.cboTypes.Sorted = False
        Me.cboTypes.TabIndex = 46
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(9, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Insurance Company:"
        '
        'txtCompany
        '
        Me.txtCompany.AcceptsReturn = False
        Me.txtCompany.AutoCompleteCustomSource = Nothing
        Me.txtCompany.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCompany.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCompany.Location = New System.Drawing.Point(12, 59)
        Me.txtCompany.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.PasswordChar = ""
        Me.txtCompany.ShortCutsEnabled = False
        Me.txtCompany.Size = New System.Drawing.Size(239, 20)
        Me.txtCompany.TabIndex = 48
        Me.txtCompany.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPolicyNumber
        '
        Me.txtPolicyNumber.AcceptsReturn = False
        Me.txtPolicyNumber.AutoCompleteCustomSource = Nothing
        Me.txtPolicyNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPolicyNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPolicyNumber.Location = New System.Drawing.Point(12, 107)
        Me.txtPolicyNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPolicyNumber.Name = "txtPolicyNumber"
        Me.txtPolicyNumber.PasswordChar = ""
        Me.txtPolicyNumber.ShortCutsEnabled = False
        Me.txtPolicyNumber.Size = New System.Drawing.Size(239, 20)
        Me.txtPolicyNumber.TabIndex = 50
        Me.txtPolicyNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(9, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Policy Number:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(9, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Expiration Date:"
        '
        'dpExpiration
        '
        Me.dpExpiration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpExpiration.Checked = False
        Me.dpExpiration.CustomFormat = "d"
        Me.dpExpiration.Format = Nothing
        Me.dpExpiration.Location = New System.Drawing.Point(12, 158)
        Me.dpExpiration.Name = "dpExpiration"
        Me.dpExpiration.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpExpiration.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpExpiration.Properties.NullText = " "
        Me.dpExpiration.ShowCheckBox = False
        Me.dpExpiration.Size = New System.Drawing.Size(108, 20)
        Me.dpExpiration.TabIndex = 52
        '
        'chkHold
        '
        Me.chkHold.AutoCheck = False
        Me.chkHold.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHold.Location = New System.Drawing.Point(12, 195)
        Me.chkHold.Name = "chkHold"
        Me.chkHold.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkHold.Properties.Appearance.Options.UseBackColor = True
        Me.chkHold.Properties.Caption = "Place a hold on all payments to this vendor if insurance expires"
        Me.chkHold.Size = New System.Drawing.Size(239, 19)
        Me.chkHold.TabIndex = 53
        Me.chkHold.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHold.UseVisualStyleBackColor = False
        '
        'frmVendorInsurance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(264, 278)
        Me.Controls.Add(Me.chkHold)
        Me.Controls.Add(Me.dpExpiration)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtPolicyNumber)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCompany)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboTypes)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmVendorInsurance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Vendor Insurance"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPolicyNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpExpiration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpExpiration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpExpiration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboTypes As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCompany As ControlsLib.DJTextBox
    Friend WithEvents txtPolicyNumber As ControlsLib.DJTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dpExpiration As ControlsLib.BMDatePicker
    Friend WithEvents chkHold As ControlsLib.TGCheckBox
End Class
