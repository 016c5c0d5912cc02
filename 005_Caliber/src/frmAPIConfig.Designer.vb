<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAPIConfig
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAPIConfig))
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colUser = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAPICode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colActive = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastUse = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAPIUser = New ControlsLib.DJTextBox()
        Me.txtAPICode = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkActive = New ControlsLib.TGCheckBox()
        Me.rPassThruSecurity = New System.Windows.Forms.RadioButton()
        Me.rGlobalSecurity = New System.Windows.Forms.RadioButton()
        Me.txtPassword = New ControlsLib.DJTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUserID = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnAdvanced = New ControlsLib.DJButton()
        Me.rBoth = New System.Windows.Forms.RadioButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.pbPWD1 = New System.Windows.Forms.PictureBox()
        Me.btnClose = New ControlsLib.DJButton()
        Me.txtContactName = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtContactEmail = New ControlsLib.DJTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtContactPhone = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbEnableAll = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDisableAll = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEndpoint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAPIUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAPICode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdvanced, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPWD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContactName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContactEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContactPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colUser, Me.colAPICode, Me.colActive, Me.colLastUse})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(4, 50)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgMain.RowsDefaultCellStyle = DataGridViewCellStyle14
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(464, 219)
        Me.dgMain.TabIndex = 12
        '
        'colUser
        '
        Me.colUser.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colUser.HeaderText = "User"
        Me.colUser.Name = "colUser"
        Me.colUser.ReadOnly = True
        '
        'colAPICode
        '
        Me.colAPICode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAPICode.HeaderText = "API Code"
        Me.colAPICode.MinimumWidth = 100
        Me.colAPICode.Name = "colAPICode"
        Me.colAPICode.ReadOnly = True
        '
        'colActive
        '
        Me.colActive.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.colActive.DefaultCellStyle = DataGridViewCellStyle15
        Me.colActive.HeaderText = "Active"
        Me.colActive.Name = "colActive"
        Me.colActive.ReadOnly = True
        Me.colActive.Width = 61
        '
        'colLastUse
        '
        Me.colLastUse.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colLastUse.HeaderText = "Last Use"
        Me.colLastUse.Name = "colLastUse"
        Me.colLastUse.ReadOnly = True
        Me.colLastUse.Width = 72
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(1, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "API Users:"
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
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(5, 278)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "API User:"
        '
        'txtAPIUser
        '
        Me.txtAPIUser.AcceptsReturn = False
        Me.txtAPIUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtAPIUser.AutoCompleteCustomSource = Nothing
        Me.txtAPIUser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAPIUser.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAPIUser.Enabled = False
        Me.txtAPIUser.Location = New System.Drawing.Point(63, 275)
        Me.txtAPIUser.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAPIUser.Name = "txtAPIUser"
        Me.txtAPIUser.PasswordChar = ""
        Me.txtAPIUser.ShortCutsEnabled = False
        Me.txtAPIUser.Size = New System.Drawing.Size(208, 20)
        Me.txtAPIUser.TabIndex = 1
        Me.txtAPIUser.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAPICode
        '
        Me.txtAPICode.AcceptsReturn = False
        Me.txtAPICode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtAPICode.AutoCompleteCustomSource = Nothing
        Me.txtAPICode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAPICode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAPICode.Enabled = False
        Me.txtAPICode.Location = New System.Drawing.Point(63, 387)
        Me.txtAPICode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAPICode.Name = "txtAPICode"
        Me.txtAPICode.PasswordChar = ""
        Me.txtAPICode.ShortCutsEnabled = False
        Me.txtAPICode.Size = New System.Drawing.Size(103, 20)
        Me.txtAPICode.TabIndex = 6
        Me.txtAPICode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(5, 390)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 90
        Me.Label3.Text = "API Code:"
        '
        'chkActive
        '
        Me.chkActive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.Enabled = False
        Me.chkActive.Location = New System.Drawing.Point(412, 278)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkActive.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkActive.Properties.AutoHeight = False
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Size = New System.Drawing.Size(56, 19)
        Me.chkActive.TabIndex = 2
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'rPassThruSecurity
        '
        Me.rPassThruSecurity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rPassThruSecurity.AutoSize = True
        Me.rPassThruSecurity.BackColor = System.Drawing.Color.Transparent
        Me.rPassThruSecurity.Enabled = False
        Me.rPassThruSecurity.Location = New System.Drawing.Point(8, 413)
        Me.rPassThruSecurity.Name = "rPassThruSecurity"
        Me.rPassThruSecurity.Size = New System.Drawing.Size(113, 17)
        Me.rPassThruSecurity.TabIndex = 7
        Me.rPassThruSecurity.Text = "Pass-thru Security"
        Me.rPassThruSecurity.UseVisualStyleBackColor = False
        '
        'rGlobalSecurity
        '
        Me.rGlobalSecurity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rGlobalSecurity.AutoSize = True
        Me.rGlobalSecurity.BackColor = System.Drawing.Color.Transparent
        Me.rGlobalSecurity.Enabled = False
        Me.rGlobalSecurity.Location = New System.Drawing.Point(8, 436)
        Me.rGlobalSecurity.Name = "rGlobalSecurity"
        Me.rGlobalSecurity.Size = New System.Drawing.Size(96, 17)
        Me.rGlobalSecurity.TabIndex = 8
        Me.rGlobalSecurity.Text = "Global Security"
        Me.rGlobalSecurity.UseVisualStyleBackColor = False
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = False
        Me.txtPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.AutoCompleteCustomSource = Nothing
        Me.txtPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPassword.Enabled = False
        Me.txtPassword.Location = New System.Drawing.Point(59, 512)
        Me.txtPassword.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.ShortCutsEnabled = False
        Me.txtPassword.Size = New System.Drawing.Size(103, 20)
        Me.txtPassword.TabIndex = 11
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(1, 515)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 98
        Me.Label4.Text = "Password:"
        '
        'txtUserID
        '
        Me.txtUserID.AcceptsReturn = False
        Me.txtUserID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtUserID.AutoCompleteCustomSource = Nothing
        Me.txtUserID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUserID.Enabled = False
        Me.txtUserID.Location = New System.Drawing.Point(59, 486)
        Me.txtUserID.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.PasswordChar = ""
        Me.txtUserID.ShortCutsEnabled = False
        Me.txtUserID.Size = New System.Drawing.Size(103, 20)
        Me.txtUserID.TabIndex = 10
        Me.txtUserID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(1, 489)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 96
        Me.Label5.Text = "User ID:"
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdvanced.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdvanced.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdvanced.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdvanced.ImageKey = ""
        Me.btnAdvanced.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnAdvanced.Location = New System.Drawing.Point(185, 426)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(86, 23)
        Me.btnAdvanced.TabIndex = 12
        Me.btnAdvanced.Text = "Advanced..."
        Me.btnAdvanced.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdvanced.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdvanced.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnAdvanced.UseVisualStyleBackColor = False
        '
        'rBoth
        '
        Me.rBoth.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rBoth.AutoSize = True
        Me.rBoth.BackColor = System.Drawing.Color.Transparent
        Me.rBoth.Checked = True
        Me.rBoth.Location = New System.Drawing.Point(8, 459)
        Me.rBoth.Name = "rBoth"
        Me.rBoth.Size = New System.Drawing.Size(47, 17)
        Me.rBoth.TabIndex = 9
        Me.rBoth.TabStop = True
        Me.rBoth.Text = "Both"
        Me.rBoth.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(310, 508)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 13
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'pbPWD1
        '
        Me.pbPWD1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbPWD1.BackColor = System.Drawing.Color.Transparent
        Me.pbPWD1.Image = CType(resources.GetObject("pbPWD1.Image"), System.Drawing.Image)
        Me.pbPWD1.Location = New System.Drawing.Point(168, 515)
        Me.pbPWD1.Name = "pbPWD1"
        Me.pbPWD1.Size = New System.Drawing.Size(16, 16)
        Me.pbPWD1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbPWD1.TabIndex = 99
        Me.pbPWD1.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(390, 508)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'txtContactName
        '
        Me.txtContactName.AcceptsReturn = False
        Me.txtContactName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtContactName.AutoCompleteCustomSource = Nothing
        Me.txtContactName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtContactName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtContactName.Enabled = False
        Me.txtContactName.Location = New System.Drawing.Point(93, 301)
        Me.txtContactName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.PasswordChar = ""
        Me.txtContactName.ShortCutsEnabled = False
        Me.txtContactName.Size = New System.Drawing.Size(178, 20)
        Me.txtContactName.TabIndex = 3
        Me.txtContactName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(5, 304)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 101
        Me.Label6.Text = "Contact Name:"
        '
        'txtContactEmail
        '
        Me.txtContactEmail.AcceptsReturn = False
        Me.txtContactEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtContactEmail.AutoCompleteCustomSource = Nothing
        Me.txtContactEmail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtContactEmail.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtContactEmail.Enabled = False
        Me.txtContactEmail.Location = New System.Drawing.Point(93, 353)
        Me.txtContactEmail.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtContactEmail.Name = "txtContactEmail"
        Me.txtContactEmail.PasswordChar = ""
        Me.txtContactEmail.ShortCutsEnabled = False
        Me.txtContactEmail.Size = New System.Drawing.Size(178, 20)
        Me.txtContactEmail.TabIndex = 5
        Me.txtContactEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(5, 356)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 103
        Me.Label7.Text = "Contact Email:"
        '
        'txtContactPhone
        '
        Me.txtContactPhone.AcceptsReturn = False
        Me.txtContactPhone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtContactPhone.AutoCompleteCustomSource = Nothing
        Me.txtContactPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtContactPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtContactPhone.Enabled = False
        Me.txtContactPhone.Location = New System.Drawing.Point(93, 327)
        Me.txtContactPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtContactPhone.Name = "txtContactPhone"
        Me.txtContactPhone.PasswordChar = ""
        Me.txtContactPhone.ShortCutsEnabled = False
        Me.txtContactPhone.Size = New System.Drawing.Size(178, 20)
        Me.txtContactPhone.TabIndex = 4
        Me.txtContactPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(5, 330)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 105
        Me.Label8.Text = "Contact Phone:"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = "User"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "API Code"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn3.HeaderText = "Active"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.HeaderText = "Last Use"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbEnableAll, Me.tsbDisableAll, Me.tsbNew, Me.tsbDelete, Me.tsbEndpoint, Me.tsbEmail})
        Me.BarManager1.MaxItemId = 7
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEnableAll), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDisableAll), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEndpoint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEmail)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbEnableAll
        '
        Me.tsbEnableAll.Caption = "Enable All"
        Me.tsbEnableAll.Id = 0
        Me.tsbEnableAll.ImageOptions.Image = CType(resources.GetObject("tsbEnableAll.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbEnableAll.ImageOptions.LargeImage = CType(resources.GetObject("tsbEnableAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbEnableAll.Name = "tsbEnableAll"
        '
        'tsbDisableAll
        '
        Me.tsbDisableAll.Caption = "Disable All"
        Me.tsbDisableAll.Id = 1
        Me.tsbDisableAll.ImageOptions.Image = CType(resources.GetObject("tsbDisableAll.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDisableAll.ImageOptions.LargeImage = CType(resources.GetObject("tsbDisableAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDisableAll.Name = "tsbDisableAll"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "Add New API User"
        Me.tsbNew.Id = 2
        Me.tsbNew.ImageOptions.Image = CType(resources.GetObject("tsbNew.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbNew.ImageOptions.LargeImage = CType(resources.GetObject("tsbNew.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete API User"
        Me.tsbDelete.Id = 3
        Me.tsbDelete.ImageOptions.Image = CType(resources.GetObject("tsbDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageOptions.LargeImage = CType(resources.GetObject("tsbDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbEndpoint
        '
        Me.tsbEndpoint.Caption = "Display API Endpoint"
        Me.tsbEndpoint.Id = 4
        Me.tsbEndpoint.ImageOptions.Image = CType(resources.GetObject("tsbEndpoint.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbEndpoint.ImageOptions.LargeImage = CType(resources.GetObject("tsbEndpoint.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbEndpoint.Name = "tsbEndpoint"
        '
        'tsbEmail
        '
        Me.tsbEmail.Caption = "Email"
        Me.tsbEmail.Id = 5
        Me.tsbEmail.ImageOptions.Image = CType(resources.GetObject("tsbEmail.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbEmail.ImageOptions.LargeImage = CType(resources.GetObject("tsbEmail.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbEmail.Name = "tsbEmail"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(472, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 542)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(472, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 511)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(472, 31)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 511)
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = My.Resources.Resources.help
        Me.pbHelp.Location = New System.Drawing.Point(450, 5)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 126
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        '
        'frmAPIConfig
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(472, 542)
        Me.Controls.Add(Me.pbHelp)
        Me.Controls.Add(Me.txtContactPhone)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtContactEmail)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtContactName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.pbPWD1)
        Me.Controls.Add(Me.rBoth)
        Me.Controls.Add(Me.btnAdvanced)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.rGlobalSecurity)
        Me.Controls.Add(Me.rPassThruSecurity)
        Me.Controls.Add(Me.chkActive)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtAPICode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtAPIUser)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(488, 581)
        Me.Name = "frmAPIConfig"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " API User Configuration"
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAPIUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAPICode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdvanced, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPWD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContactName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContactEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContactPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAPIUser As ControlsLib.DJTextBox
    Friend WithEvents txtAPICode As ControlsLib.DJTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents chkActive As ControlsLib.TGCheckBox
    Friend WithEvents colUser As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAPICode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colActive As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastUse As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rPassThruSecurity As System.Windows.Forms.RadioButton
    Friend WithEvents rGlobalSecurity As System.Windows.Forms.RadioButton
    Friend WithEvents txtPassword As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUserID As ControlsLib.DJTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnAdvanced As ControlsLib.DJButton
    Friend WithEvents rBoth As System.Windows.Forms.RadioButton
    Friend WithEvents pbPWD1 As System.Windows.Forms.PictureBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtContactName As ControlsLib.DJTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtContactEmail As ControlsLib.DJTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtContactPhone As ControlsLib.DJTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbEnableAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDisableAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEndpoint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents dgMain As ControlsLib.DJWindowsDataGridView
    Friend WithEvents pbHelp As PictureBox
End Class
