<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBudgetFromActuals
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBudgetFromActuals))
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnNext = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboPeriods = New ControlsLib.BMComboBox()
        Me.rdoUseMonthly = New System.Windows.Forms.RadioButton()
        Me.rdoSplitEven = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudChange = New ControlsLib.DJNumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbClients = New ControlsLib.BMComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkIncExpOnly = New ControlsLib.TGCheckBox()
        Me.txtYear = New ControlsLib.IntegerTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPeriods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPeriods.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudChange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudChange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncExpOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncExpOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnCancel.Location = New System.Drawing.Point(247, 280)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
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
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.ImageIndex = 3
        Me.btnNext.ImageKey = ""
        Me.btnNext.ImageList = Me.ImageList1
        Me.btnNext.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnNext.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNext.Location = New System.Drawing.Point(167, 280)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(74, 27)
        Me.btnNext.TabIndex = 7
        Me.btnNext.Text = " Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 105
        Me.Label1.Text = "Period:"
        '
        'cboPeriods
        '
        Me.cboPeriods.AutoCompleteCustomSource = (CType(resources.GetObject("cboPeriods.AutoCompleteCustomSource"), Object))
        Me.cboPeriods.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPeriods.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPeriods.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPeriods.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPeriods.DropDownWidth = 0
        Me.cboPeriods.DroppedDown = False
        Me.cboPeriods.FormattingEnabled = False
        Me.cboPeriods.Location = New System.Drawing.Point(50, 49)
        Me.cboPeriods.MaxDropDownItems = 7
        Me.cboPeriods.Name = "cboPeriods"
        Me.cboPeriods.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPeriods.Size = New System.Drawing.Size(271, 20)
        Me.cboPeriods.Sorted = False
        Me.cboPeriods.TabIndex = 1
        '
        'rdoUseMonthly
        '
        Me.rdoUseMonthly.AutoSize = True
        Me.rdoUseMonthly.BackColor = System.Drawing.Color.Transparent
        Me.rdoUseMonthly.Checked = True
        Me.rdoUseMonthly.Location = New System.Drawing.Point(16, 115)
        Me.rdoUseMonthly.Name = "rdoUseMonthly"
        Me.rdoUseMonthly.Size = New System.Drawing.Size(121, 17)
        Me.rdoUseMonthly.TabIndex = 3
        Me.rdoUseMonthly.TabStop = True
        Me.rdoUseMonthly.Text = "Use monthly actuals"
        Me.rdoUseMonthly.UseVisualStyleBackColor = False
        '
        'rdoSplitEven
        '
        Me.rdoSplitEven.AutoSize = True
        Me.rdoSplitEven.BackColor = System.Drawing.Color.Transparent
        Me.rdoSplitEven.Location = New System.Drawing.Point(16, 134)
        Me.rdoSplitEven.Name = "rdoSplitEven"
        Me.rdoSplitEven.Size = New System.Drawing.Size(240, 17)
        Me.rdoSplitEven.TabIndex = 4
        Me.rdoSplitEven.Text = "Spread annual amount evenly across months"
        Me.rdoSplitEven.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(230, 216)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(18, 13)
        Me.Label3.TabIndex = 112
        Me.Label3.Text = "%"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(67, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 111
        Me.Label2.Text = "Percent Change:"
        '
        'nudChange
        '
        Me.nudChange.DecimalPlaces = 2
        Me.nudChange.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudChange.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudChange.Location = New System.Drawing.Point(160, 212)
        Me.nudChange.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudChange.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudChange.Name = "nudChange"
        Me.nudChange.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudChange.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudChange.Properties.MinValue = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudChange.Size = New System.Drawing.Size(68, 20)
        Me.nudChange.TabIndex = 5
        Me.nudChange.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudChange.ThousandsSeparator = ","
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(25, 164)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(296, 50)
        Me.Label4.TabIndex = 109
        Me.Label4.Text = "If you wish to apply a global increase or decrease to the budget, enter it here a" & _
    "nd click 'Next'.  Otherwise, enter 0.00 and click 'Next'."
        '
        'cmbClients
        '
        Me.cmbClients.AutoCompleteCustomSource = (CType(resources.GetObject("cmbClients.AutoCompleteCustomSource"), Object))
        Me.cmbClients.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbClients.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbClients.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClients.DropDownWidth = 0
        Me.cmbClients.DroppedDown = False
        Me.cmbClients.FormattingEnabled = False
        Me.cmbClients.Items.Add("Current Year")
        Me.cmbClients.Items.Add("Previous Year")
        Me.cmbClients.Location = New System.Drawing.Point(50, 13)
        Me.cmbClients.MaxDropDownItems = 7
        Me.cmbClients.Name = "cmbClients"
        Me.cmbClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbClients.Size = New System.Drawing.Size(271, 20)
        Me.cmbClients.Sorted = False
        Me.cmbClients.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(4, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "Client:"
        '
        'chkIncExpOnly
        '
        Me.chkIncExpOnly.AutoCheck = False
        Me.chkIncExpOnly.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkIncExpOnly.Location = New System.Drawing.Point(16, 243)
        Me.chkIncExpOnly.Name = "chkIncExpOnly"
        Me.chkIncExpOnly.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncExpOnly.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncExpOnly.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncExpOnly.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkIncExpOnly.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncExpOnly.Properties.AutoHeight = False
        Me.chkIncExpOnly.Properties.Caption = "Generate budget items for Income and Expense accounts only."
        Me.chkIncExpOnly.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncExpOnly.Size = New System.Drawing.Size(305, 32)
        Me.chkIncExpOnly.TabIndex = 6
        Me.chkIncExpOnly.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncExpOnly.UseVisualStyleBackColor = False
        '
        'txtYear
        '
        Me.txtYear.AcceptsReturn = False
        Me.txtYear.AutoCompleteCustomSource = Nothing
        Me.txtYear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtYear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtYear.EditValue = "2012"
        Me.txtYear.Location = New System.Drawing.Point(79, 86)
        Me.txtYear.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtYear.Name = "txtYear"
        Me.txtYear.PasswordChar = ""
        Me.txtYear.Properties.Appearance.Options.UseTextOptions = True
        Me.txtYear.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtYear.ShortCutsEnabled = False
        Me.txtYear.Size = New System.Drawing.Size(57, 20)
        Me.txtYear.TabIndex = 2
        Me.txtYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Maroon
        Me.Label6.Location = New System.Drawing.Point(135, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 116
        Me.Label6.Text = "*Year Budget Begins"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(4, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 13)
        Me.Label7.TabIndex = 115
        Me.Label7.Text = "Budget Year:"
        '
        'frmBudgetFromActuals
        '
        Me.AcceptButton = Me.btnNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(324, 311)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtYear)
        Me.Controls.Add(Me.chkIncExpOnly)
        Me.Controls.Add(Me.cmbClients)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudChange)
        Me.Controls.Add(Me.rdoSplitEven)
        Me.Controls.Add(Me.rdoUseMonthly)
        Me.Controls.Add(Me.cboPeriods)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmBudgetFromActuals"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Budget From Actuals"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPeriods.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPeriods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudChange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudChange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncExpOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncExpOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboPeriods As ControlsLib.BMComboBox
    Friend WithEvents rdoUseMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSplitEven As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudChange As ControlsLib.DJNumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbClients As ControlsLib.BMComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkIncExpOnly As ControlsLib.TGCheckBox
    Friend WithEvents txtYear As ControlsLib.IntegerTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
