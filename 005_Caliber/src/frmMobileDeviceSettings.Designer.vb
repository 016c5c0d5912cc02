<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMobileDeviceSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMobileDeviceSettings))
        Me.pnlPic = New System.Windows.Forms.Panel()
        Me.chkDeletePic = New ControlsLib.TGCheckBox()
        Me.rNoPicDownload = New ControlsLib.BMRadioButton()
        Me.rPicDownload = New ControlsLib.BMRadioButton()
        Me.cboPicTypes = New ControlsLib.BMComboBox()
        Me.nudPic = New ControlsLib.DJNumericUpDown()
        Me.chkPicDateLimit = New ControlsLib.TGCheckBox()
        Me.cboPicDateRanges = New ControlsLib.BMComboBox()
        Me.pnlRec = New System.Windows.Forms.Panel()
        Me.chkDeleteRec = New ControlsLib.TGCheckBox()
        Me.nudRec = New ControlsLib.DJNumericUpDown()
        Me.cboRecDateRanges = New ControlsLib.BMComboBox()
        Me.chkRecDateLimit = New ControlsLib.TGCheckBox()
        Me.cboRecTypes = New ControlsLib.BMComboBox()
        Me.rRecDownload = New ControlsLib.BMRadioButton()
        Me.rNoRecDownload = New ControlsLib.BMRadioButton()
        Me.chkAllowPics = New ControlsLib.TGCheckBox()
        Me.chkAllowRecs = New ControlsLib.TGCheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.rNoVDownload = New ControlsLib.BMRadioButton()
        Me.rVDownload = New ControlsLib.BMRadioButton()
        Me.nudV = New ControlsLib.DJNumericUpDown()
        Me.chkVDateLimit = New ControlsLib.TGCheckBox()
        Me.cboVDateRanges = New ControlsLib.BMComboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.rNoMDownload = New ControlsLib.BMRadioButton()
        Me.rMDownload = New ControlsLib.BMRadioButton()
        Me.nudM = New ControlsLib.DJNumericUpDown()
        Me.chkMDateLimit = New ControlsLib.TGCheckBox()
        Me.cboMDateRanges = New ControlsLib.BMComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkAllowOther = New ControlsLib.TGCheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkForceUserLogin = New ControlsLib.TGCheckBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage3 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlPic.SuspendLayout()
        CType(Me.chkDeletePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDeletePic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPicTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPicTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPicDateLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPicDateLimit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPicDateRanges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPicDateRanges.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRec.SuspendLayout()
        CType(Me.chkDeleteRec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDeleteRec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecDateRanges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecDateRanges.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecDateLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecDateLimit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowPics, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowPics.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowRecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowRecs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.nudV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVDateLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVDateLimit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVDateRanges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVDateRanges.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.nudM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMDateLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMDateLimit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMDateRanges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMDateRanges.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowOther, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowOther.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkForceUserLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkForceUserLogin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        Me.XtraTabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPic
        '
        Me.pnlPic.Controls.Add(Me.chkDeletePic)
        Me.pnlPic.Controls.Add(Me.rNoPicDownload)
        Me.pnlPic.Controls.Add(Me.rPicDownload)
        Me.pnlPic.Controls.Add(Me.cboPicTypes)
        Me.pnlPic.Controls.Add(Me.nudPic)
        Me.pnlPic.Controls.Add(Me.chkPicDateLimit)
        Me.pnlPic.Controls.Add(Me.cboPicDateRanges)
        Me.pnlPic.Location = New System.Drawing.Point(19, 22)
        Me.pnlPic.Name = "pnlPic"
        Me.pnlPic.Size = New System.Drawing.Size(480, 107)
        Me.pnlPic.TabIndex = 21
        '
        'chkDeletePic
        '
        Me.chkDeletePic.AutoCheck = False
        Me.chkDeletePic.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeletePic.Location = New System.Drawing.Point(27, 30)
        Me.chkDeletePic.Name = "chkDeletePic"
        Me.chkDeletePic.Properties.Caption = "Delete pictures from mobile device upon successful upload to server"
        Me.chkDeletePic.Size = New System.Drawing.Size(347, 19)
        Me.chkDeletePic.TabIndex = 18
        Me.chkDeletePic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeletePic.UseVisualStyleBackColor = False
        '
        'rNoPicDownload
        '
        Me.rNoPicDownload.AutoSize = True
        Me.rNoPicDownload.Checked = True
        Me.rNoPicDownload.Location = New System.Drawing.Point(6, 7)
        Me.rNoPicDownload.Name = "rNoPicDownload"
        Me.rNoPicDownload.Size = New System.Drawing.Size(237, 17)
        Me.rNoPicDownload.TabIndex = 2
        Me.rNoPicDownload.TabStop = True
        Me.rNoPicDownload.Text = "Do NOT download pictures to mobile devices"
        Me.rNoPicDownload.UseVisualStyleBackColor = False
        '
        'rPicDownload
        '
        Me.rPicDownload.AutoSize = True
        Me.rPicDownload.Location = New System.Drawing.Point(6, 57)
        Me.rPicDownload.Name = "rPicDownload"
        Me.rPicDownload.Size = New System.Drawing.Size(134, 17)
        Me.rPicDownload.TabIndex = 3
        Me.rPicDownload.TabStop = True
        Me.rPicDownload.Text = "Download pictures for:"
        Me.rPicDownload.UseVisualStyleBackColor = False
        '
        'cboPicTypes
        '
        Me.cboPicTypes.AutoCompleteCustomSource = resources.GetObject("cboPicTypes.AutoCompleteCustomSource")
        Me.cboPicTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPicTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPicTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPicTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPicTypes.DropDownWidth = 0
        Me.cboPicTypes.DroppedDown = False
        Me.cboPicTypes.Enabled = False
        Me.cboPicTypes.FormattingEnabled = False
        Me.cboPicTypes.Items.Add("Open Issues Only")
        Me.cboPicTypes.Items.Add("Open and Closed Issues")
        Me.cboPicTypes.Location = New System.Drawing.Point(146, 56)
        Me.cboPicTypes.MaxDropDownItems = 7
        Me.cboPicTypes.Name = "cboPicTypes"
        Me.cboPicTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPicTypes.Size = New System.Drawing.Size(147, 20)
        Me.cboPicTypes.Sorted = False
        Me.cboPicTypes.TabIndex = 6
        '
        'nudPic
        '
        Me.nudPic.DecimalPlaces = 0
        Me.nudPic.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPic.Enabled = False
        Me.nudPic.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPic.Location = New System.Drawing.Point(171, 83)
        Me.nudPic.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudPic.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPic.Name = "nudPic"
        Me.nudPic.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudPic.Properties.DisplayFormat.FormatString = "N0"
        Me.nudPic.Properties.EditFormat.FormatString = "N0"
        Me.nudPic.Properties.IsFloatValue = False
        Me.nudPic.Properties.Mask.EditMask = "N0"
        Me.nudPic.Properties.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudPic.Size = New System.Drawing.Size(50, 20)
        Me.nudPic.TabIndex = 9
        Me.nudPic.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudPic.ThousandsSeparator = ","
        '
        'chkPicDateLimit
        '
        Me.chkPicDateLimit.AutoCheck = False
        Me.chkPicDateLimit.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPicDateLimit.Enabled = False
        Me.chkPicDateLimit.Location = New System.Drawing.Point(27, 84)
        Me.chkPicDateLimit.Name = "chkPicDateLimit"
        Me.chkPicDateLimit.Properties.Caption = "Date Limit (no older than):"
        Me.chkPicDateLimit.Size = New System.Drawing.Size(147, 19)
        Me.chkPicDateLimit.TabIndex = 7
        Me.chkPicDateLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPicDateLimit.UseVisualStyleBackColor = False
        '
        'cboPicDateRanges
        '
        Me.cboPicDateRanges.AutoCompleteCustomSource = resources.GetObject("cboPicDateRanges.AutoCompleteCustomSource")
        Me.cboPicDateRanges.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPicDateRanges.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPicDateRanges.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPicDateRanges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPicDateRanges.DropDownWidth = 0
        Me.cboPicDateRanges.DroppedDown = False
        Me.cboPicDateRanges.Enabled = False
        Me.cboPicDateRanges.FormattingEnabled = False
        Me.cboPicDateRanges.Items.Add("Day(s)")
        Me.cboPicDateRanges.Items.Add("Week(s)")
        Me.cboPicDateRanges.Items.Add("Month(s)")
        Me.cboPicDateRanges.Items.Add("Year(s)")
        Me.cboPicDateRanges.Location = New System.Drawing.Point(226, 82)
        Me.cboPicDateRanges.MaxDropDownItems = 7
        Me.cboPicDateRanges.Name = "cboPicDateRanges"
        Me.cboPicDateRanges.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPicDateRanges.Size = New System.Drawing.Size(121, 20)
        Me.cboPicDateRanges.Sorted = False
        Me.cboPicDateRanges.TabIndex = 8
        '
        'pnlRec
        '
        Me.pnlRec.Controls.Add(Me.chkDeleteRec)
        Me.pnlRec.Controls.Add(Me.nudRec)
        Me.pnlRec.Controls.Add(Me.cboRecDateRanges)
        Me.pnlRec.Controls.Add(Me.chkRecDateLimit)
        Me.pnlRec.Controls.Add(Me.cboRecTypes)
        Me.pnlRec.Controls.Add(Me.rRecDownload)
        Me.pnlRec.Controls.Add(Me.rNoRecDownload)
        Me.pnlRec.Location = New System.Drawing.Point(15, 153)
        Me.pnlRec.Name = "pnlRec"
        Me.pnlRec.Size = New System.Drawing.Size(484, 111)
        Me.pnlRec.TabIndex = 20
        '
        'chkDeleteRec
        '
        Me.chkDeleteRec.AutoCheck = False
        Me.chkDeleteRec.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeleteRec.Location = New System.Drawing.Point(31, 28)
        Me.chkDeleteRec.Name = "chkDeleteRec"
        Me.chkDeleteRec.Properties.Caption = "Delete voice recordings from mobile device upon successful upload to server"
        Me.chkDeleteRec.Size = New System.Drawing.Size(388, 19)
        Me.chkDeleteRec.TabIndex = 19
        Me.chkDeleteRec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeleteRec.UseVisualStyleBackColor = False
        '
        'nudRec
        '
        Me.nudRec.DecimalPlaces = 0
        Me.nudRec.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRec.Enabled = False
        Me.nudRec.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRec.Location = New System.Drawing.Point(175, 86)
        Me.nudRec.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudRec.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRec.Name = "nudRec"
        Me.nudRec.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudRec.Properties.DisplayFormat.FormatString = "N0"
        Me.nudRec.Properties.EditFormat.FormatString = "N0"
        Me.nudRec.Properties.IsFloatValue = False
        Me.nudRec.Properties.Mask.EditMask = "N0"
        Me.nudRec.Properties.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudRec.Size = New System.Drawing.Size(50, 20)
        Me.nudRec.TabIndex = 17
        Me.nudRec.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudRec.ThousandsSeparator = ","
        '
        'cboRecDateRanges
        '
        Me.cboRecDateRanges.AutoCompleteCustomSource = resources.GetObject("cboRecDateRanges.AutoCompleteCustomSource")
        Me.cboRecDateRanges.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRecDateRanges.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRecDateRanges.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRecDateRanges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecDateRanges.DropDownWidth = 0
        Me.cboRecDateRanges.DroppedDown = False
        Me.cboRecDateRanges.Enabled = False
        Me.cboRecDateRanges.FormattingEnabled = False
        Me.cboRecDateRanges.Items.Add("Day(s)")
        Me.cboRecDateRanges.Items.Add("Week(s)")
        Me.cboRecDateRanges.Items.Add("Month(s)")
        Me.cboRecDateRanges.Items.Add("Year(s)")
        Me.cboRecDateRanges.Location = New System.Drawing.Point(230, 85)
        Me.cboRecDateRanges.MaxDropDownItems = 7
        Me.cboRecDateRanges.Name = "cboRecDateRanges"
        Me.cboRecDateRanges.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRecDateRanges.Size = New System.Drawing.Size(121, 20)
        Me.cboRecDateRanges.Sorted = False
        Me.cboRecDateRanges.TabIndex = 16
        '
        'chkRecDateLimit
        '
        Me.chkRecDateLimit.AutoCheck = False
        Me.chkRecDateLimit.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecDateLimit.Enabled = False
        Me.chkRecDateLimit.Location = New System.Drawing.Point(31, 87)
        Me.chkRecDateLimit.Name = "chkRecDateLimit"
        Me.chkRecDateLimit.Properties.Caption = "Date Limit (no older than):"
        Me.chkRecDateLimit.Size = New System.Drawing.Size(147, 19)
        Me.chkRecDateLimit.TabIndex = 15
        Me.chkRecDateLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecDateLimit.UseVisualStyleBackColor = False
        '
        'cboRecTypes
        '
        Me.cboRecTypes.AutoCompleteCustomSource = resources.GetObject("cboRecTypes.AutoCompleteCustomSource")
        Me.cboRecTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRecTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRecTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRecTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecTypes.DropDownWidth = 0
        Me.cboRecTypes.DroppedDown = False
        Me.cboRecTypes.Enabled = False
        Me.cboRecTypes.FormattingEnabled = False
        Me.cboRecTypes.Items.Add("Open Issues Only")
        Me.cboRecTypes.Items.Add("Open and Closed Issues")
        Me.cboRecTypes.Location = New System.Drawing.Point(162, 59)
        Me.cboRecTypes.MaxDropDownItems = 7
        Me.cboRecTypes.Name = "cboRecTypes"
        Me.cboRecTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRecTypes.Size = New System.Drawing.Size(147, 20)
        Me.cboRecTypes.Sorted = False
        Me.cboRecTypes.TabIndex = 14
        '
        'rRecDownload
        '
        Me.rRecDownload.AutoSize = True
        Me.rRecDownload.Location = New System.Drawing.Point(10, 60)
        Me.rRecDownload.Name = "rRecDownload"
        Me.rRecDownload.Size = New System.Drawing.Size(146, 17)
        Me.rRecDownload.TabIndex = 11
        Me.rRecDownload.TabStop = True
        Me.rRecDownload.Text = "Download recordings for:"
        Me.rRecDownload.UseVisualStyleBackColor = False
        '
        'rNoRecDownload
        '
        Me.rNoRecDownload.AutoSize = True
        Me.rNoRecDownload.Checked = True
        Me.rNoRecDownload.Location = New System.Drawing.Point(10, 5)
        Me.rNoRecDownload.Name = "rNoRecDownload"
        Me.rNoRecDownload.Size = New System.Drawing.Size(277, 17)
        Me.rNoRecDownload.TabIndex = 10
        Me.rNoRecDownload.TabStop = True
        Me.rNoRecDownload.Text = "Do NOT download voice recordings to mobile devices"
        Me.rNoRecDownload.UseVisualStyleBackColor = False
        '
        'chkAllowPics
        '
        Me.chkAllowPics.AutoCheck = False
        Me.chkAllowPics.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowPics.EditValue = True
        Me.chkAllowPics.Location = New System.Drawing.Point(6, 6)
        Me.chkAllowPics.Name = "chkAllowPics"
        Me.chkAllowPics.Properties.Caption = "Allow Pictures"
        Me.chkAllowPics.Size = New System.Drawing.Size(92, 19)
        Me.chkAllowPics.TabIndex = 0
        Me.chkAllowPics.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowPics.UseVisualStyleBackColor = False
        '
        'chkAllowRecs
        '
        Me.chkAllowRecs.AutoCheck = False
        Me.chkAllowRecs.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowRecs.EditValue = True
        Me.chkAllowRecs.Location = New System.Drawing.Point(6, 135)
        Me.chkAllowRecs.Name = "chkAllowRecs"
        Me.chkAllowRecs.Properties.Caption = "Allow Voice Recordings"
        Me.chkAllowRecs.Size = New System.Drawing.Size(138, 19)
        Me.chkAllowRecs.TabIndex = 1
        Me.chkAllowRecs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowRecs.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.rNoVDownload)
        Me.Panel4.Controls.Add(Me.rVDownload)
        Me.Panel4.Controls.Add(Me.nudV)
        Me.Panel4.Controls.Add(Me.chkVDateLimit)
        Me.Panel4.Controls.Add(Me.cboVDateRanges)
        Me.Panel4.Location = New System.Drawing.Point(6, 6)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(386, 84)
        Me.Panel4.TabIndex = 34
        '
        'rNoVDownload
        '
        Me.rNoVDownload.AutoSize = True
        Me.rNoVDownload.Checked = True
        Me.rNoVDownload.Location = New System.Drawing.Point(5, 3)
        Me.rNoVDownload.Name = "rNoVDownload"
        Me.rNoVDownload.Size = New System.Drawing.Size(275, 17)
        Me.rNoVDownload.TabIndex = 19
        Me.rNoVDownload.TabStop = True
        Me.rNoVDownload.Text = "Do NOT download violation history to mobile devices"
        Me.rNoVDownload.UseVisualStyleBackColor = False
        '
        'rVDownload
        '
        Me.rVDownload.AutoSize = True
        Me.rVDownload.Location = New System.Drawing.Point(5, 26)
        Me.rVDownload.Name = "rVDownload"
        Me.rVDownload.Size = New System.Drawing.Size(155, 17)
        Me.rVDownload.TabIndex = 20
        Me.rVDownload.TabStop = True
        Me.rVDownload.Text = "Download violation history:"
        Me.rVDownload.UseVisualStyleBackColor = False
        '
        'nudV
        '
        Me.nudV.DecimalPlaces = 0
        Me.nudV.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudV.Enabled = False
        Me.nudV.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudV.Location = New System.Drawing.Point(178, 52)
        Me.nudV.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudV.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudV.Name = "nudV"
        Me.nudV.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudV.Properties.DisplayFormat.FormatString = "N0"
        Me.nudV.Properties.EditFormat.FormatString = "N0"
        Me.nudV.Properties.IsFloatValue = False
        Me.nudV.Properties.Mask.EditMask = "N0"
        Me.nudV.Properties.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudV.Size = New System.Drawing.Size(50, 20)
        Me.nudV.TabIndex = 26
        Me.nudV.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudV.ThousandsSeparator = ","
        '
        'chkVDateLimit
        '
        Me.chkVDateLimit.AutoCheck = False
        Me.chkVDateLimit.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVDateLimit.Enabled = False
        Me.chkVDateLimit.Location = New System.Drawing.Point(26, 53)
        Me.chkVDateLimit.Name = "chkVDateLimit"
        Me.chkVDateLimit.Properties.Caption = "Date Limit (no older than):"
        Me.chkVDateLimit.Size = New System.Drawing.Size(147, 19)
        Me.chkVDateLimit.TabIndex = 24
        Me.chkVDateLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVDateLimit.UseVisualStyleBackColor = False
        '
        'cboVDateRanges
        '
        Me.cboVDateRanges.AutoCompleteCustomSource = resources.GetObject("cboVDateRanges.AutoCompleteCustomSource")
        Me.cboVDateRanges.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVDateRanges.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboVDateRanges.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboVDateRanges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVDateRanges.DropDownWidth = 0
        Me.cboVDateRanges.DroppedDown = False
        Me.cboVDateRanges.Enabled = False
        Me.cboVDateRanges.FormattingEnabled = False
        Me.cboVDateRanges.Items.Add("Day(s)")
        Me.cboVDateRanges.Items.Add("Week(s)")
        Me.cboVDateRanges.Items.Add("Month(s)")
        Me.cboVDateRanges.Items.Add("Year(s)")
        Me.cboVDateRanges.Location = New System.Drawing.Point(233, 51)
        Me.cboVDateRanges.MaxDropDownItems = 7
        Me.cboVDateRanges.Name = "cboVDateRanges"
        Me.cboVDateRanges.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboVDateRanges.Size = New System.Drawing.Size(121, 20)
        Me.cboVDateRanges.Sorted = False
        Me.cboVDateRanges.TabIndex = 25
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.rNoMDownload)
        Me.Panel3.Controls.Add(Me.rMDownload)
        Me.Panel3.Controls.Add(Me.nudM)
        Me.Panel3.Controls.Add(Me.chkMDateLimit)
        Me.Panel3.Controls.Add(Me.cboMDateRanges)
        Me.Panel3.Location = New System.Drawing.Point(8, 104)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(385, 86)
        Me.Panel3.TabIndex = 33
        '
        'rNoMDownload
        '
        Me.rNoMDownload.AutoSize = True
        Me.rNoMDownload.Checked = True
        Me.rNoMDownload.Location = New System.Drawing.Point(3, 2)
        Me.rNoMDownload.Name = "rNoMDownload"
        Me.rNoMDownload.Size = New System.Drawing.Size(296, 17)
        Me.rNoMDownload.TabIndex = 27
        Me.rNoMDownload.TabStop = True
        Me.rNoMDownload.Text = "Do NOT download maintenance history to mobile devices"
        Me.rNoMDownload.UseVisualStyleBackColor = False
        '
        'rMDownload
        '
        Me.rMDownload.AutoSize = True
        Me.rMDownload.Location = New System.Drawing.Point(3, 25)
        Me.rMDownload.Name = "rMDownload"
        Me.rMDownload.Size = New System.Drawing.Size(176, 17)
        Me.rMDownload.TabIndex = 28
        Me.rMDownload.TabStop = True
        Me.rMDownload.Text = "Download maintenance history:"
        Me.rMDownload.UseVisualStyleBackColor = False
        '
        'nudM
        '
        Me.nudM.DecimalPlaces = 0
        Me.nudM.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudM.Enabled = False
        Me.nudM.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudM.Location = New System.Drawing.Point(176, 51)
        Me.nudM.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudM.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudM.Name = "nudM"
        Me.nudM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudM.Properties.DisplayFormat.FormatString = "N0"
        Me.nudM.Properties.EditFormat.FormatString = "N0"
        Me.nudM.Properties.IsFloatValue = False
        Me.nudM.Properties.Mask.EditMask = "N0"
        Me.nudM.Properties.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudM.Size = New System.Drawing.Size(50, 20)
        Me.nudM.TabIndex = 32
        Me.nudM.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudM.ThousandsSeparator = ","
        '
        'chkMDateLimit
        '
        Me.chkMDateLimit.AutoCheck = False
        Me.chkMDateLimit.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMDateLimit.Enabled = False
        Me.chkMDateLimit.Location = New System.Drawing.Point(24, 52)
        Me.chkMDateLimit.Name = "chkMDateLimit"
        Me.chkMDateLimit.Properties.Caption = "Date Limit (no older than):"
        Me.chkMDateLimit.Size = New System.Drawing.Size(147, 19)
        Me.chkMDateLimit.TabIndex = 30
        Me.chkMDateLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMDateLimit.UseVisualStyleBackColor = False
        '
        'cboMDateRanges
        '
        Me.cboMDateRanges.AutoCompleteCustomSource = resources.GetObject("cboMDateRanges.AutoCompleteCustomSource")
        Me.cboMDateRanges.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMDateRanges.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboMDateRanges.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboMDateRanges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMDateRanges.DropDownWidth = 0
        Me.cboMDateRanges.DroppedDown = False
        Me.cboMDateRanges.Enabled = False
        Me.cboMDateRanges.FormattingEnabled = False
        Me.cboMDateRanges.Items.Add("Day(s)")
        Me.cboMDateRanges.Items.Add("Week(s)")
        Me.cboMDateRanges.Items.Add("Month(s)")
        Me.cboMDateRanges.Items.Add("Year(s)")
        Me.cboMDateRanges.Location = New System.Drawing.Point(231, 50)
        Me.cboMDateRanges.MaxDropDownItems = 7
        Me.cboMDateRanges.Name = "cboMDateRanges"
        Me.cboMDateRanges.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboMDateRanges.Size = New System.Drawing.Size(121, 20)
        Me.cboMDateRanges.Sorted = False
        Me.cboMDateRanges.TabIndex = 31
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(21, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(437, 58)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'chkAllowOther
        '
        Me.chkAllowOther.AutoCheck = False
        Me.chkAllowOther.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowOther.EditValue = True
        Me.chkAllowOther.Location = New System.Drawing.Point(6, 104)
        Me.chkAllowOther.Name = "chkAllowOther"
        Me.chkAllowOther.Properties.Caption = "Allow users to add 'Other' items"
        Me.chkAllowOther.Size = New System.Drawing.Size(172, 19)
        Me.chkAllowOther.TabIndex = 2
        Me.chkAllowOther.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowOther.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(21, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(459, 56)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'chkForceUserLogin
        '
        Me.chkForceUserLogin.AutoCheck = False
        Me.chkForceUserLogin.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkForceUserLogin.Location = New System.Drawing.Point(6, 6)
        Me.chkForceUserLogin.Name = "chkForceUserLogin"
        Me.chkForceUserLogin.Properties.Caption = "Force User Login"
        Me.chkForceUserLogin.Size = New System.Drawing.Size(107, 19)
        Me.chkForceUserLogin.TabIndex = 0
        Me.chkForceUserLogin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkForceUserLogin.UseVisualStyleBackColor = False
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
        Me.btnCancel.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(466, 327)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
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
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(386, 327)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XtraTabControl1.Location = New System.Drawing.Point(12, 12)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.Size = New System.Drawing.Size(528, 309)
        Me.XtraTabControl1.TabIndex = 5
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2, Me.XtraTabPage3})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.pnlPic)
        Me.XtraTabPage1.Controls.Add(Me.chkAllowPics)
        Me.XtraTabPage1.Controls.Add(Me.pnlRec)
        Me.XtraTabPage1.Controls.Add(Me.chkAllowRecs)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(522, 281)
        Me.XtraTabPage1.Text = "Picture and Voice Recordings"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.Panel4)
        Me.XtraTabPage2.Controls.Add(Me.Panel3)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(522, 281)
        Me.XtraTabPage2.Text = "Historical Data"
        '
        'XtraTabPage3
        '
        Me.XtraTabPage3.Controls.Add(Me.Label4)
        Me.XtraTabPage3.Controls.Add(Me.chkForceUserLogin)
        Me.XtraTabPage3.Controls.Add(Me.chkAllowOther)
        Me.XtraTabPage3.Controls.Add(Me.Label3)
        Me.XtraTabPage3.Name = "XtraTabPage3"
        Me.XtraTabPage3.Size = New System.Drawing.Size(522, 281)
        Me.XtraTabPage3.Text = "Security Settings"
        '
        'frmMobileDeviceSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(548, 362)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMobileDeviceSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mobile Device Settings"
        Me.pnlPic.ResumeLayout(false)
        Me.pnlPic.PerformLayout
        CType(Me.chkDeletePic.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkDeletePic,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboPicTypes.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboPicTypes,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudPic.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudPic,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkPicDateLimit.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkPicDateLimit,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboPicDateRanges.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboPicDateRanges,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnlRec.ResumeLayout(false)
        Me.pnlRec.PerformLayout
        CType(Me.chkDeleteRec.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkDeleteRec,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudRec.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudRec,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboRecDateRanges.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboRecDateRanges,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkRecDateLimit.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkRecDateLimit,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboRecTypes.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboRecTypes,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkAllowPics.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkAllowPics,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkAllowRecs.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkAllowRecs,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel4.ResumeLayout(false)
        Me.Panel4.PerformLayout
        CType(Me.nudV.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudV,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkVDateLimit.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkVDateLimit,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboVDateRanges.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboVDateRanges,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel3.ResumeLayout(false)
        Me.Panel3.PerformLayout
        CType(Me.nudM.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudM,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkMDateLimit.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkMDateLimit,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboMDateRanges.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboMDateRanges,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkAllowOther.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkAllowOther,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkForceUserLogin.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkForceUserLogin,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.btnCancel,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.btnSave,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.XtraTabControl1,System.ComponentModel.ISupportInitialize).EndInit
        Me.XtraTabControl1.ResumeLayout(false)
        Me.XtraTabPage1.ResumeLayout(false)
        Me.XtraTabPage2.ResumeLayout(false)
        Me.XtraTabPage3.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents pnlPic As System.Windows.Forms.Panel
    Friend WithEvents chkDeletePic As ControlsLib.TGCheckBox
    Friend WithEvents rNoPicDownload As ControlsLib.BMRadioButton
    Friend WithEvents rPicDownload As ControlsLib.BMRadioButton
    Friend WithEvents cboPicTypes As ControlsLib.BMComboBox
    Friend WithEvents nudPic As ControlsLib.DJNumericUpDown
    Friend WithEvents chkPicDateLimit As ControlsLib.TGCheckBox
    Friend WithEvents cboPicDateRanges As ControlsLib.BMComboBox
    Friend WithEvents pnlRec As System.Windows.Forms.Panel
    Friend WithEvents chkDeleteRec As ControlsLib.TGCheckBox
    Friend WithEvents nudRec As ControlsLib.DJNumericUpDown
    Friend WithEvents cboRecDateRanges As ControlsLib.BMComboBox
    Friend WithEvents chkRecDateLimit As ControlsLib.TGCheckBox
    Friend WithEvents cboRecTypes As ControlsLib.BMComboBox
    Friend WithEvents rRecDownload As ControlsLib.BMRadioButton
    Friend WithEvents rNoRecDownload As ControlsLib.BMRadioButton
    Friend WithEvents chkAllowPics As ControlsLib.TGCheckBox
    Friend WithEvents chkAllowRecs As ControlsLib.TGCheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rNoVDownload As ControlsLib.BMRadioButton
    Friend WithEvents rVDownload As ControlsLib.BMRadioButton
    Friend WithEvents nudV As ControlsLib.DJNumericUpDown
    Friend WithEvents chkVDateLimit As ControlsLib.TGCheckBox
    Friend WithEvents cboVDateRanges As ControlsLib.BMComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rNoMDownload As ControlsLib.BMRadioButton
    Friend WithEvents rMDownload As ControlsLib.BMRadioButton
    Friend WithEvents nudM As ControlsLib.DJNumericUpDown
    Friend WithEvents chkMDateLimit As ControlsLib.TGCheckBox
    Friend WithEvents cboMDateRanges As ControlsLib.BMComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkForceUserLogin As ControlsLib.TGCheckBox
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkAllowOther As ControlsLib.TGCheckBox
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage3 As DevExpress.XtraTab.XtraTabPage
End Class
