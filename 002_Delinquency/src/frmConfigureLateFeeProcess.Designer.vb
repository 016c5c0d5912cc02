<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigureLateFeeProcess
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigureLateFeeProcess))
        Me.clbPostingCodes = New ControlsLib.TGCheckedListBox()
        Me.cmbLateFeePostingCode = New ControlsLib.BMComboBox()
        Me.ndDayCount = New ControlsLib.DJNumericUpDown()
        Me.lblChargeAfter = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFixedFee = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtProcessName = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.txtMinBal = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ndLag = New ControlsLib.DJNumericUpDown()
        Me.rdoFixed = New System.Windows.Forms.RadioButton()
        Me.rdoPercentage = New System.Windows.Forms.RadioButton()
        Me.txtPercent = New ControlsLib.DJTextBox()
        Me.chkOnePerMonth = New ControlsLib.TGCheckBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        CType(Me.clbPostingCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLateFeePostingCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLateFeePostingCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndDayCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndDayCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFixedFee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinBal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndLag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndLag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPercent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnePerMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnePerMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'clbPostingCodes
        '
        Me.clbPostingCodes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbPostingCodes.FormattingEnabled = False
        Me.clbPostingCodes.IntegralHeight = False
        Me.clbPostingCodes.Location = New System.Drawing.Point(12, 330)
        Me.clbPostingCodes.Name = "clbPostingCodes"
        Me.clbPostingCodes.Size = New System.Drawing.Size(436, 140)
        Me.clbPostingCodes.Sorted = False
        Me.clbPostingCodes.TabIndex = 0
        Me.clbPostingCodes.ThreeDCheckBoxes = False
        '
        'cmbLateFeePostingCode
        '
        Me.cmbLateFeePostingCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbLateFeePostingCode.AutoCompleteCustomSource = resources.GetObject("cmbLateFeePostingCode.AutoCompleteCustomSource")
        Me.cmbLateFeePostingCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbLateFeePostingCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbLateFeePostingCode.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbLateFeePostingCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLateFeePostingCode.DropDownWidth = 0
        Me.cmbLateFeePostingCode.DroppedDown = False
        Me.cmbLateFeePostingCode.FormattingEnabled = False
        Me.cmbLateFeePostingCode.Location = New System.Drawing.Point(12, 279)
        Me.cmbLateFeePostingCode.MaxDropDownItems = 7
        Me.cmbLateFeePostingCode.Name = "cmbLateFeePostingCode"
        Me.cmbLateFeePostingCode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbLateFeePostingCode.Size = New System.Drawing.Size(436, 20)
        Me.cmbLateFeePostingCode.Sorted = False
        Me.cmbLateFeePostingCode.TabIndex = 1
        '
        'ndDayCount
        '
        Me.ndDayCount.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayCount.Location = New System.Drawing.Point(123, 111)
        Me.ndDayCount.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayCount.Name = "ndDayCount"
        Me.ndDayCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndDayCount.Properties.DisplayFormat.FormatString = "N0"
        Me.ndDayCount.Properties.EditFormat.FormatString = "N0"
        Me.ndDayCount.Properties.IsFloatValue = False
        Me.ndDayCount.Properties.Mask.EditMask = "N0"
        Me.ndDayCount.Properties.MaxValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayCount.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayCount.Size = New System.Drawing.Size(43, 20)
        Me.ndDayCount.TabIndex = 2
        Me.ndDayCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblChargeAfter
        '
        Me.lblChargeAfter.AutoSize = True
        Me.lblChargeAfter.BackColor = System.Drawing.Color.Transparent
        Me.lblChargeAfter.Location = New System.Drawing.Point(12, 115)
        Me.lblChargeAfter.Name = "lblChargeAfter"
        Me.lblChargeAfter.Size = New System.Drawing.Size(107, 13)
        Me.lblChargeAfter.TabIndex = 3
        Me.lblChargeAfter.Text = "Late Fee Day Count:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(9, 314)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(306, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Post a Late Fee to charges under the following Posting Codes."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(12, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Late Fee Charge:"
        '
        'txtFixedFee
        '
        Me.txtFixedFee.AcceptsReturn = False
        Me.txtFixedFee.AutoCompleteCustomSource = Nothing
        Me.txtFixedFee.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFixedFee.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFixedFee.Location = New System.Drawing.Point(139, 206)
        Me.txtFixedFee.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFixedFee.Name = "txtFixedFee"
        Me.txtFixedFee.PasswordChar = ""
        Me.txtFixedFee.ShortCutsEnabled = False
        Me.txtFixedFee.Size = New System.Drawing.Size(54, 20)
        Me.txtFixedFee.TabIndex = 9
        Me.txtFixedFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(12, 263)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(194, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Post Late Fee Charge to Posting Code:"
        '
        'txtProcessName
        '
        Me.txtProcessName.AcceptsReturn = False
        Me.txtProcessName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProcessName.AutoCompleteCustomSource = Nothing
        Me.txtProcessName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProcessName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtProcessName.Location = New System.Drawing.Point(12, 22)
        Me.txtProcessName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProcessName.Name = "txtProcessName"
        Me.txtProcessName.PasswordChar = ""
        Me.txtProcessName.ShortCutsEnabled = False
        Me.txtProcessName.Size = New System.Drawing.Size(436, 20)
        Me.txtProcessName.TabIndex = 17
        Me.txtProcessName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Process Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Description"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(12, 65)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDescription.Size = New System.Drawing.Size(436, 40)
        Me.txtDescription.TabIndex = 20
        Me.txtDescription.WordWrap = False
        '
        'txtMinBal
        '
        Me.txtMinBal.AcceptsReturn = False
        Me.txtMinBal.AutoCompleteCustomSource = Nothing
        Me.txtMinBal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMinBal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMinBal.Location = New System.Drawing.Point(183, 165)
        Me.txtMinBal.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMinBal.Name = "txtMinBal"
        Me.txtMinBal.PasswordChar = ""
        Me.txtMinBal.ShortCutsEnabled = False
        Me.txtMinBal.Size = New System.Drawing.Size(54, 20)
        Me.txtMinBal.TabIndex = 23
        Me.txtMinBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(10, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(169, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Charge on minimum balance of:  $"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(12, 141)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Lag Day Count:"
        '
        'ndLag
        '
        Me.ndLag.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndLag.Location = New System.Drawing.Point(123, 137)
        Me.ndLag.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndLag.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndLag.Name = "ndLag"
        Me.ndLag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndLag.Properties.DisplayFormat.FormatString = "N0"
        Me.ndLag.Properties.EditFormat.FormatString = "N0"
        Me.ndLag.Properties.IsFloatValue = False
        Me.ndLag.Properties.Mask.EditMask = "N0"
        Me.ndLag.Properties.MaxValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndLag.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndLag.Size = New System.Drawing.Size(43, 20)
        Me.ndLag.TabIndex = 24
        Me.ndLag.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'rdoFixed
        '
        Me.rdoFixed.AutoSize = True
        Me.rdoFixed.BackColor = System.Drawing.Color.Transparent
        Me.rdoFixed.Checked = True
        Me.rdoFixed.Location = New System.Drawing.Point(44, 209)
        Me.rdoFixed.Name = "rdoFixed"
        Me.rdoFixed.Size = New System.Drawing.Size(91, 17)
        Me.rdoFixed.TabIndex = 26
        Me.rdoFixed.TabStop = True
        Me.rdoFixed.Text = "Fixed Amount"
        Me.rdoFixed.UseVisualStyleBackColor = False
        '
        'rdoPercentage
        '
        Me.rdoPercentage.AutoSize = True
        Me.rdoPercentage.BackColor = System.Drawing.Color.Transparent
        Me.rdoPercentage.Location = New System.Drawing.Point(44, 232)
        Me.rdoPercentage.Name = "rdoPercentage"
        Me.rdoPercentage.Size = New System.Drawing.Size(80, 17)
        Me.rdoPercentage.TabIndex = 28
        Me.rdoPercentage.Text = "Percentage"
        Me.rdoPercentage.UseVisualStyleBackColor = False
        '
        'txtPercent
        '
        Me.txtPercent.AcceptsReturn = False
        Me.txtPercent.AutoCompleteCustomSource = Nothing
        Me.txtPercent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPercent.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPercent.Location = New System.Drawing.Point(139, 232)
        Me.txtPercent.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPercent.Name = "txtPercent"
        Me.txtPercent.PasswordChar = ""
        Me.txtPercent.ShortCutsEnabled = False
        Me.txtPercent.Size = New System.Drawing.Size(54, 20)
        Me.txtPercent.TabIndex = 27
        Me.txtPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'chkOnePerMonth
        '
        Me.chkOnePerMonth.AutoCheck = False
        Me.chkOnePerMonth.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOnePerMonth.Location = New System.Drawing.Point(12, 505)
        Me.chkOnePerMonth.Name = "chkOnePerMonth"
        Me.chkOnePerMonth.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOnePerMonth.Properties.Appearance.Options.UseBackColor = True
        Me.chkOnePerMonth.Properties.Caption = "Post no more than 1 Late Fee per month."
        Me.chkOnePerMonth.Size = New System.Drawing.Size(235, 19)
        Me.chkOnePerMonth.TabIndex = 29
        Me.chkOnePerMonth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOnePerMonth.UseVisualStyleBackColor = False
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
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(296, 522)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 31
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(376, 522)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 30
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmConfigureLateFeeProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(462, 556)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkOnePerMonth)
        Me.Controls.Add(Me.rdoPercentage)
        Me.Controls.Add(Me.txtPercent)
        Me.Controls.Add(Me.rdoFixed)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ndLag)
        Me.Controls.Add(Me.txtMinBal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtProcessName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFixedFee)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblChargeAfter)
        Me.Controls.Add(Me.ndDayCount)
        Me.Controls.Add(Me.cmbLateFeePostingCode)
        Me.Controls.Add(Me.clbPostingCodes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigureLateFeeProcess"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Late Fee Process"
        CType(Me.clbPostingCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLateFeePostingCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLateFeePostingCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndDayCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndDayCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFixedFee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinBal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndLag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndLag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPercent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnePerMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnePerMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents clbPostingCodes As ControlsLib.TGCheckedListBox
    Friend WithEvents cmbLateFeePostingCode As ControlsLib.BMComboBox
    Friend WithEvents ndDayCount As ControlsLib.DJNumericUpDown
    Friend WithEvents lblChargeAfter As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFixedFee As ControlsLib.DJTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtProcessName As ControlsLib.DJTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents txtMinBal As ControlsLib.DJTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ndLag As ControlsLib.DJNumericUpDown
    Friend WithEvents rdoFixed As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPercentage As System.Windows.Forms.RadioButton
    Friend WithEvents txtPercent As ControlsLib.DJTextBox
    Friend WithEvents chkOnePerMonth As ControlsLib.TGCheckBox
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnCancel As ControlsLib.DJButton
End Class
