Imports ControlsLib
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACHPaymentPlanx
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
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmACHPaymentPlanx))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New ControlsLib.DJTextBox()
        Me.rDistribution = New System.Windows.Forms.RadioButton()
        Me.nudPercent = New ControlsLib.DJNumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rManual = New System.Windows.Forms.RadioButton()
        Me.txtManualAmount = New ControlsLib.DJTextBox()
        Me.chkActive = New ControlsLib.TGCheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpStart = New ControlsLib.BMDatePicker()
        Me.dtpEnd = New ControlsLib.BMDatePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.clstPostingCodes = New ControlsLib.TGCheckedListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.clbTransactionAccounts = New ControlsLib.TGCheckedListBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtOneTimeAmount = New ControlsLib.DJTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnlRecurring = New System.Windows.Forms.Panel()
        Me.chkRecurring = New ControlsLib.TGCheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pnlOneTime = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbOneTimeTAcct = New ControlsLib.BMComboBox()
        Me.lblOneTimeStatus = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkOneTime = New ControlsLib.TGCheckBox()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPercent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtManualAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstPostingCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbTransactionAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOneTimeAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.pnlRecurring.SuspendLayout()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.pnlOneTime.SuspendLayout()
        CType(Me.cmbOneTimeTAcct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOneTimeTAcct.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOneTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOneTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(48, 9)
        Me.txtName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(402, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'rDistribution
        '
        Me.rDistribution.AutoSize = True
        Me.rDistribution.BackColor = System.Drawing.Color.Transparent
        Me.rDistribution.Checked = True
        Me.rDistribution.Location = New System.Drawing.Point(12, 3)
        Me.rDistribution.Name = "rDistribution"
        Me.rDistribution.Size = New System.Drawing.Size(83, 17)
        Me.rDistribution.TabIndex = 2
        Me.rDistribution.TabStop = True
        Me.rDistribution.Text = "Distribution:"
        Me.rDistribution.UseVisualStyleBackColor = False
        '
        'nudPercent
        '
        Me.nudPercent.DecimalPlaces = 1
        Me.nudPercent.EditValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudPercent.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPercent.Location = New System.Drawing.Point(98, 2)
        Me.nudPercent.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudPercent.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPercent.Name = "nudPercent"
        Me.nudPercent.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.nudPercent.Properties.Appearance.Options.UseBackColor = True
        Me.nudPercent.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudPercent.Size = New System.Drawing.Size(54, 20)
        Me.nudPercent.TabIndex = 3
        Me.nudPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudPercent.ThousandsSeparator = ","
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(156, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "percent"
        '
        'rManual
        '
        Me.rManual.AutoSize = True
        Me.rManual.BackColor = System.Drawing.Color.Transparent
        Me.rManual.Location = New System.Drawing.Point(12, 30)
        Me.rManual.Name = "rManual"
        Me.rManual.Size = New System.Drawing.Size(118, 17)
        Me.rManual.TabIndex = 5
        Me.rManual.TabStop = True
        Me.rManual.Text = "Manual Amount:   $"
        Me.rManual.UseVisualStyleBackColor = False
        '
        'txtManualAmount
        '
        Me.txtManualAmount.AcceptsReturn = False
        Me.txtManualAmount.AutoCompleteCustomSource = Nothing
        Me.txtManualAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtManualAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtManualAmount.Enabled = False
        Me.txtManualAmount.Location = New System.Drawing.Point(135, 28)
        Me.txtManualAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtManualAmount.Name = "txtManualAmount"
        Me.txtManualAmount.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtManualAmount.ShortCutsEnabled = False
        Me.txtManualAmount.Size = New System.Drawing.Size(70, 20)
        Me.txtManualAmount.TabIndex = 6
        Me.txtManualAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'chkActive
        '
        Me.chkActive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.EditValue = True
        Me.chkActive.Location = New System.Drawing.Point(474, 11)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkActive.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkActive.Properties.AutoHeight = False
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Size = New System.Drawing.Size(56, 17)
        Me.chkActive.TabIndex = 7
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(9, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Start Date:"
        '
        'dtpStart
        '
        Me.dtpStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpStart.Checked = False
        Me.dtpStart.CustomFormat = "d"
        Me.dtpStart.DisplayWhenDisabled = False
        Me.dtpStart.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpStart.Format = Nothing
        Me.dtpStart.Location = New System.Drawing.Point(8, 87)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.OverrideParentEnabledCheck = False
        Me.dtpStart.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStart.Properties.NullText = " "
        Me.dtpStart.ShowCheckBox = False
        Me.dtpStart.Size = New System.Drawing.Size(102, 20)
        Me.dtpStart.TabIndex = 9
        Me.dtpStart.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'dtpEnd
        '
        Me.dtpEnd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpEnd.Checked = False
        Me.dtpEnd.CustomFormat = "d"
        Me.dtpEnd.DisplayWhenDisabled = False
        Me.dtpEnd.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpEnd.Format = Nothing
        Me.dtpEnd.Location = New System.Drawing.Point(127, 87)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.OverrideParentEnabledCheck = False
        Me.dtpEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, True, True, EditorButtonImageOptions1)})
        Me.dtpEnd.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpEnd.Properties.NullText = " "
        Me.dtpEnd.ShowCheckBox = True
        Me.dtpEnd.Size = New System.Drawing.Size(102, 20)
        Me.dtpEnd.TabIndex = 11
        Me.dtpEnd.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(124, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "End Date:"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(373, 377)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 13
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(453, 377)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(338, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Posting Codes*:"
        '
        'clstPostingCodes
        '
        Me.clstPostingCodes.CheckOnClick = True
        Me.clstPostingCodes.FormattingEnabled = False
        Me.clstPostingCodes.IntegralHeight = False
        Me.clstPostingCodes.Location = New System.Drawing.Point(341, 20)
        Me.clstPostingCodes.Name = "clstPostingCodes"
        Me.clstPostingCodes.Size = New System.Drawing.Size(154, 72)
        Me.clstPostingCodes.Sorted = False
        Me.clstPostingCodes.TabIndex = 15
        Me.clstPostingCodes.ThreeDCheckBoxes = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.DarkRed
        Me.Label6.Location = New System.Drawing.Point(9, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(311, 72)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "*NOTE:  Selecting no Posting Codes is the same as selecting all.  Selecting no Tr" &
    "ansaction Accounts is the same as selecting all.  Only ACH-enabled Posting Codes" &
    " are listed."
        '
        'clbTransactionAccounts
        '
        Me.clbTransactionAccounts.CheckOnClick = True
        Me.clbTransactionAccounts.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbTransactionAccounts.FormattingEnabled = False
        Me.clbTransactionAccounts.IntegralHeight = False
        Me.clbTransactionAccounts.Location = New System.Drawing.Point(341, 123)
        Me.clbTransactionAccounts.Name = "clbTransactionAccounts"
        Me.clbTransactionAccounts.Size = New System.Drawing.Size(154, 72)
        Me.clbTransactionAccounts.Sorted = False
        Me.clbTransactionAccounts.TabIndex = 18
        Me.clbTransactionAccounts.ThreeDCheckBoxes = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(338, 107)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Transaction Accounts*:"
        '
        'txtOneTimeAmount
        '
        Me.txtOneTimeAmount.AcceptsReturn = False
        Me.txtOneTimeAmount.AutoCompleteCustomSource = Nothing
        Me.txtOneTimeAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOneTimeAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOneTimeAmount.Location = New System.Drawing.Point(76, 3)
        Me.txtOneTimeAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOneTimeAmount.Name = "txtOneTimeAmount"
        Me.txtOneTimeAmount.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtOneTimeAmount.ShortCutsEnabled = False
        Me.txtOneTimeAmount.Size = New System.Drawing.Size(70, 20)
        Me.txtOneTimeAmount.TabIndex = 20
        Me.txtOneTimeAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.pnlRecurring)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(514, 230)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        '
        'pnlRecurring
        '
        Me.pnlRecurring.BackColor = System.Drawing.Color.Transparent
        Me.pnlRecurring.Controls.Add(Me.txtManualAmount)
        Me.pnlRecurring.Controls.Add(Me.Label6)
        Me.pnlRecurring.Controls.Add(Me.clbTransactionAccounts)
        Me.pnlRecurring.Controls.Add(Me.rManual)
        Me.pnlRecurring.Controls.Add(Me.Label7)
        Me.pnlRecurring.Controls.Add(Me.dtpEnd)
        Me.pnlRecurring.Controls.Add(Me.Label2)
        Me.pnlRecurring.Controls.Add(Me.Label4)
        Me.pnlRecurring.Controls.Add(Me.nudPercent)
        Me.pnlRecurring.Controls.Add(Me.dtpStart)
        Me.pnlRecurring.Controls.Add(Me.clstPostingCodes)
        Me.pnlRecurring.Controls.Add(Me.Label3)
        Me.pnlRecurring.Controls.Add(Me.rDistribution)
        Me.pnlRecurring.Controls.Add(Me.Label5)
        Me.pnlRecurring.Location = New System.Drawing.Point(3, 16)
        Me.pnlRecurring.Name = "pnlRecurring"
        Me.pnlRecurring.Size = New System.Drawing.Size(507, 208)
        Me.pnlRecurring.TabIndex = 23
        '
        'chkRecurring
        '
        Me.chkRecurring.AutoCheck = False
        Me.chkRecurring.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecurring.EditValue = True
        Me.chkRecurring.Location = New System.Drawing.Point(9, 37)
        Me.chkRecurring.Name = "chkRecurring"
        Me.chkRecurring.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRecurring.Properties.Appearance.Options.UseBackColor = True
        Me.chkRecurring.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRecurring.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRecurring.Properties.AutoHeight = False
        Me.chkRecurring.Properties.Caption = "Recurring ACH"
        Me.chkRecurring.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRecurring.Size = New System.Drawing.Size(101, 17)
        Me.chkRecurring.TabIndex = 22
        Me.chkRecurring.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecurring.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.pnlOneTime)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 295)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(515, 73)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        '
        'pnlOneTime
        '
        Me.pnlOneTime.BackColor = System.Drawing.Color.Transparent
        Me.pnlOneTime.Controls.Add(Me.Label9)
        Me.pnlOneTime.Controls.Add(Me.cmbOneTimeTAcct)
        Me.pnlOneTime.Controls.Add(Me.lblOneTimeStatus)
        Me.pnlOneTime.Controls.Add(Me.txtOneTimeAmount)
        Me.pnlOneTime.Controls.Add(Me.Label8)
        Me.pnlOneTime.Enabled = False
        Me.pnlOneTime.Location = New System.Drawing.Point(5, 16)
        Me.pnlOneTime.Name = "pnlOneTime"
        Me.pnlOneTime.Size = New System.Drawing.Size(504, 51)
        Me.pnlOneTime.TabIndex = 27
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(203, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Transaction Acct: "
        '
        'cmbOneTimeTAcct
        '
        Me.cmbOneTimeTAcct.AutoCompleteCustomSource = CType(resources.GetObject("cmbOneTimeTAcct.AutoCompleteCustomSource"), Object)
        Me.cmbOneTimeTAcct.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbOneTimeTAcct.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbOneTimeTAcct.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbOneTimeTAcct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOneTimeTAcct.DropDownWidth = 0
        Me.cmbOneTimeTAcct.DroppedDown = False
        Me.cmbOneTimeTAcct.FormattingEnabled = False
        Me.cmbOneTimeTAcct.Location = New System.Drawing.Point(305, 2)
        Me.cmbOneTimeTAcct.MaxDropDownItems = 7
        Me.cmbOneTimeTAcct.Name = "cmbOneTimeTAcct"
        Me.cmbOneTimeTAcct.Size = New System.Drawing.Size(187, 20)
        Me.cmbOneTimeTAcct.Sorted = False
        Me.cmbOneTimeTAcct.TabIndex = 27
        '
        'lblOneTimeStatus
        '
        Me.lblOneTimeStatus.AutoSize = True
        Me.lblOneTimeStatus.Location = New System.Drawing.Point(12, 31)
        Me.lblOneTimeStatus.Name = "lblOneTimeStatus"
        Me.lblOneTimeStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblOneTimeStatus.TabIndex = 26
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Amount:    $"
        '
        'chkOneTime
        '
        Me.chkOneTime.AutoCheck = False
        Me.chkOneTime.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOneTime.Location = New System.Drawing.Point(6, 284)
        Me.chkOneTime.Name = "chkOneTime"
        Me.chkOneTime.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOneTime.Properties.Appearance.Options.UseBackColor = True
        Me.chkOneTime.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOneTime.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOneTime.Properties.AutoHeight = False
        Me.chkOneTime.Properties.Caption = "One-Time ACH"
        Me.chkOneTime.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOneTime.Size = New System.Drawing.Size(100, 17)
        Me.chkOneTime.TabIndex = 23
        Me.chkOneTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOneTime.UseVisualStyleBackColor = False
        '
        'frmACHPaymentPlanx
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(534, 409)
        Me.Controls.Add(Me.chkRecurring)
        Me.Controls.Add(Me.chkOneTime)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkActive)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmACHPaymentPlanx"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " ACH Payment Plan"
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPercent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtManualAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstPostingCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbTransactionAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOneTimeAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlRecurring.ResumeLayout(False)
        Me.pnlRecurring.PerformLayout()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.pnlOneTime.ResumeLayout(False)
        Me.pnlOneTime.PerformLayout()
        CType(Me.cmbOneTimeTAcct.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOneTimeTAcct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOneTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOneTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtName As DJTextBox
    Friend WithEvents rDistribution As RadioButton
    Friend WithEvents nudPercent As DJNumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents rManual As RadioButton
    Friend WithEvents txtManualAmount As DJTextBox
    Friend WithEvents chkActive As TGCheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents dtpStart As BMDatePicker
    Friend WithEvents dtpEnd As BMDatePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents btnSave As DJButton
    Friend WithEvents btnCancel As DJButton
    Friend WithEvents Label5 As Label
    Friend WithEvents clstPostingCodes As TGCheckedListBox
    Friend WithEvents Label6 As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents clbTransactionAccounts As TGCheckedListBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtOneTimeAmount As DJTextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents pnlRecurring As Panel
    Friend WithEvents chkRecurring As TGCheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents pnlOneTime As Panel
    Friend WithEvents lblOneTimeStatus As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents chkOneTime As TGCheckBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cmbOneTimeTAcct As BMComboBox
End Class
