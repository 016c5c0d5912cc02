<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMCTime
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMCTime))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboEmployees = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRate = New ControlsLib.DJTextBox()
        Me.txtHours = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCost = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.txtCode = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboCategories = New ControlsLib.BMComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dpDate = New ControlsLib.BMDatePicker()
        CType(Me.cboEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEmployees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHours.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCost.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(2, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Employee:"
        '
        'cboEmployees
        '
        Me.cboEmployees.AutoCompleteCustomSource = resources.GetObject("cboEmployees.AutoCompleteCustomSource")
        Me.cboEmployees.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboEmployees.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboEmployees.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboEmployees.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmployees.DropDownWidth = 0
        Me.cboEmployees.DroppedDown = False
        Me.cboEmployees.FormattingEnabled = False
        Me.cboEmployees.Location = New System.Drawing.Point(64, 6)
        Me.cboEmployees.MaxDropDownItems = 7
        Me.cboEmployees.Name = "cboEmployees"
        Me.cboEmployees.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboEmployees.Size = New System.Drawing.Size(133, 20)
        Me.cboEmployees.Sorted = False
        Me.cboEmployees.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(2, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Rate:"
        '
        'txtRate
        '
        Me.txtRate.AcceptsReturn = False
        Me.txtRate.AutoCompleteCustomSource = Nothing
        Me.txtRate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRate.Location = New System.Drawing.Point(5, 57)
        Me.txtRate.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRate.Name = "txtRate"
        Me.txtRate.PasswordChar = ""
        Me.txtRate.ShortCutsEnabled = False
        Me.txtRate.Size = New System.Drawing.Size(60, 20)
        Me.txtRate.TabIndex = 3
        Me.txtRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHours
        '
        Me.txtHours.AcceptsReturn = False
        Me.txtHours.AutoCompleteCustomSource = Nothing
        Me.txtHours.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHours.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHours.Location = New System.Drawing.Point(71, 57)
        Me.txtHours.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHours.Name = "txtHours"
        Me.txtHours.PasswordChar = ""
        Me.txtHours.ShortCutsEnabled = False
        Me.txtHours.Size = New System.Drawing.Size(60, 20)
        Me.txtHours.TabIndex = 4
        Me.txtHours.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(68, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Hours:"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Location = New System.Drawing.Point(5, 109)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDescription.Size = New System.Drawing.Size(192, 68)
        Me.txtDescription.TabIndex = 7
        Me.txtDescription.WordWrap = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(2, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Description:"
        '
        'txtCost
        '
        Me.txtCost.AcceptsReturn = False
        Me.txtCost.AutoCompleteCustomSource = Nothing
        Me.txtCost.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCost.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCost.Location = New System.Drawing.Point(137, 57)
        Me.txtCost.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCost.Name = "txtCost"
        Me.txtCost.PasswordChar = ""
        Me.txtCost.Properties.ReadOnly = True
        Me.txtCost.ShortCutsEnabled = False
        Me.txtCost.Size = New System.Drawing.Size(60, 20)
        Me.txtCost.TabIndex = 5
        Me.txtCost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(134, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Cost:"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = "saveHS.png"
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(212, 191)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 11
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
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(4, "RightArrowHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 3
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(292, 191)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = " Close"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtCode
        '
        Me.txtCode.AcceptsReturn = False
        Me.txtCode.AutoCompleteCustomSource = Nothing
        Me.txtCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCode.Location = New System.Drawing.Point(212, 57)
        Me.txtCode.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCode.Name = "txtCode"
        Me.txtCode.PasswordChar = ""
        Me.txtCode.ShortCutsEnabled = False
        Me.txtCode.Size = New System.Drawing.Size(90, 20)
        Me.txtCode.TabIndex = 6
        Me.txtCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(209, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Line Item Code:"
        '
        'cboCategories
        '
        Me.cboCategories.AutoCompleteCustomSource = resources.GetObject("cboCategories.AutoCompleteCustomSource")
        Me.cboCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategories.DropDownWidth = 0
        Me.cboCategories.DroppedDown = False
        Me.cboCategories.FormattingEnabled = False
        Me.cboCategories.Location = New System.Drawing.Point(212, 156)
        Me.cboCategories.MaxDropDownItems = 7
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCategories.Size = New System.Drawing.Size(154, 20)
        Me.cboCategories.Sorted = False
        Me.cboCategories.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(209, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Category of Work:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(209, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Date:"
        '
        'dpDate
        '
        Me.dpDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpDate.Checked = False
        Me.dpDate.CustomFormat = "d"
        Me.dpDate.DisplayWhenDisabled = False
        Me.dpDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpDate.Format = Nothing
        Me.dpDate.Location = New System.Drawing.Point(245, 6)
        Me.dpDate.Name = "dpDate"
        Me.dpDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDate.Properties.NullText = " "
        Me.dpDate.ShowCheckBox = False
        Me.dpDate.Size = New System.Drawing.Size(121, 20)
        Me.dpDate.TabIndex = 2
        Me.dpDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'frmMCTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(371, 223)
        Me.Controls.Add(Me.dpDate)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cboCategories)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtCost)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtHours)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboEmployees)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMCTime"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Maintenance Co. Labor"
        CType(Me.cboEmployees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHours.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboEmployees As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRate As ControlsLib.DJTextBox
    Friend WithEvents txtHours As ControlsLib.DJTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCost As ControlsLib.DJTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents txtCode As ControlsLib.DJTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboCategories As ControlsLib.BMComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dpDate As ControlsLib.BMDatePicker
End Class
