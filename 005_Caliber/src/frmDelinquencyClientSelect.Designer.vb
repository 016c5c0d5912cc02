<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelinquencyClientSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelinquencyClientSelect))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.colInclude = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colConfigured = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnProcess = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tvStages = New ControlsLib.DJTreeView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkRunAutoApplication = New ControlsLib.TGCheckBox()
        Me.chkRunInterestProcess = New ControlsLib.TGCheckBox()
        Me.chkAllClient = New ControlsLib.TGCheckBox()
        Me.chkUncheckAllClient = New ControlsLib.TGCheckBox()
        Me.chkUncheckAllProcesses = New ControlsLib.TGCheckBox()
        Me.chkAllProcesses = New ControlsLib.TGCheckBox()
        Me.btnLoadPastPost = New ControlsLib.DJButton()
        Me.btnTechCollect = New System.Windows.Forms.Button()
        Me.pbChkClntsHelp = New System.Windows.Forms.PictureBox()
        Me.pbChkStgsHelp = New System.Windows.Forms.PictureBox()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRunAutoApplication, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRunAutoApplication.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRunInterestProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRunInterestProcess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllClient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllClient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllProcesses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllProcesses.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllProcesses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllProcesses.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLoadPastPost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbChkClntsHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbChkStgsHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 0
        Me.btnClose.ImageOptions.ImageList = Me.ImageList2
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(798, 608)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 44
        Me.btnClose.Text = "Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "ClosePreviewHS.bmp")
        Me.ImageList2.Images.SetKeyName(1, "FormRunHS.BMP")
        '
        'dgMain
        '
        Me.dgMain.AllowGridPopupMenu = True
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToEditRows = False
        Me.dgMain.AllowUserToOrderColumns = False
        Me.dgMain.AllowUserToResizeColumns = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMain.AutoSelectFirstRow = True
        Me.dgMain.AutoSizeColumnsMode = Nothing
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colInclude, Me.colClient, Me.colConfigured, Me.colFill})
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = False
        Me.dgMain.DisableReorder = False
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(12, 26)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = False
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"), System.Collections.ArrayList)
        Me.dgMain.RowsDefaultCellStyle = Nothing
        Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgMain.SelectionMode = True
        Me.dgMain.ShowEditingIcon = False
        Me.dgMain.Size = New System.Drawing.Size(489, 565)
        Me.dgMain.TabIndex = 43
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'colInclude
        '
        Me.colInclude.HeaderText = "Include"
        Me.colInclude.Name = "colInclude"
        Me.colInclude.Width = 32
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colClient.DefaultCellStyle = DataGridViewCellStyle8
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        '
        'colConfigured
        '
        Me.colConfigured.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colConfigured.HeaderText = "Configured"
        Me.colConfigured.Name = "colConfigured"
        Me.colConfigured.ReadOnly = True
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'btnProcess
        '
        Me.btnProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcess.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProcess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.ImageKey = ""
        Me.btnProcess.ImageOptions.ImageIndex = 1
        Me.btnProcess.ImageOptions.ImageList = Me.ImageList2
        Me.btnProcess.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnProcess.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnProcess.Location = New System.Drawing.Point(682, 608)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(110, 27)
        Me.btnProcess.TabIndex = 45
        Me.btnProcess.Text = "Run Process"
        Me.btnProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnProcess.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(285, 13)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Check all clients to include in the Delinquency Process run."
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'tvStages
        '
        Me.tvStages.AllowDragDrop = False
        Me.tvStages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvStages.Location = New System.Drawing.Point(520, 26)
        Me.tvStages.Name = "tvStages"
        Me.tvStages.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
        Me.tvStages.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.RowFullFocus
        Me.tvStages.OptionsView.ShowBandsMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.tvStages.OptionsView.ShowButtons = False
        Me.tvStages.OptionsView.ShowColumns = False
        Me.tvStages.OptionsView.ShowIndicator = False
        Me.tvStages.RowHeight = 22
        Me.tvStages.SelectedNode = Nothing
        Me.tvStages.SelectedNodes = Nothing
        Me.tvStages.Size = New System.Drawing.Size(354, 565)
        Me.tvStages.TabIndex = 51
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(517, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(215, 13)
        Me.Label6.TabIndex = 56
        Me.Label6.Text = "Check stages to include in Delinquency run."
        '
        'chkRunAutoApplication
        '
        Me.chkRunAutoApplication.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkRunAutoApplication.AutoCheck = False
        Me.chkRunAutoApplication.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRunAutoApplication.EditValue = True
        Me.chkRunAutoApplication.Location = New System.Drawing.Point(12, 618)
        Me.chkRunAutoApplication.Name = "chkRunAutoApplication"
        Me.chkRunAutoApplication.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRunAutoApplication.Properties.Appearance.Options.UseBackColor = True
        Me.chkRunAutoApplication.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRunAutoApplication.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRunAutoApplication.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRunAutoApplication.Properties.AutoWidth = True
        Me.chkRunAutoApplication.Properties.Caption = "Run Auto-Application of Payments Process Prior to Delinquency Processing"
        Me.chkRunAutoApplication.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRunAutoApplication.Size = New System.Drawing.Size(379, 19)
        Me.chkRunAutoApplication.TabIndex = 57
        Me.chkRunAutoApplication.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRunAutoApplication.UseVisualStyleBackColor = False
        '
        'chkRunInterestProcess
        '
        Me.chkRunInterestProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkRunInterestProcess.AutoCheck = False
        Me.chkRunInterestProcess.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRunInterestProcess.Location = New System.Drawing.Point(12, 597)
        Me.chkRunInterestProcess.Name = "chkRunInterestProcess"
        Me.chkRunInterestProcess.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRunInterestProcess.Properties.Appearance.Options.UseBackColor = True
        Me.chkRunInterestProcess.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRunInterestProcess.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRunInterestProcess.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRunInterestProcess.Properties.AutoHeight = False
        Me.chkRunInterestProcess.Properties.Caption = "Run Interest Process for Delinquent Accounts"
        Me.chkRunInterestProcess.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRunInterestProcess.Size = New System.Drawing.Size(259, 19)
        Me.chkRunInterestProcess.TabIndex = 58
        Me.chkRunInterestProcess.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRunInterestProcess.UseVisualStyleBackColor = False
        '
        'chkAllClient
        '
        Me.chkAllClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAllClient.AutoCheck = False
        Me.chkAllClient.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllClient.EditValue = True
        Me.chkAllClient.Location = New System.Drawing.Point(466, 8)
        Me.chkAllClient.Name = "chkAllClient"
        Me.chkAllClient.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllClient.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllClient.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAllClient.Properties.AutoHeight = False
        Me.chkAllClient.Properties.AutoWidth = True
        Me.chkAllClient.Properties.Caption = ""
        Me.chkAllClient.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllClient.Size = New System.Drawing.Size(19, 19)
        Me.chkAllClient.TabIndex = 59
        Me.chkAllClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllClient.ToolTip = "Check All Clients"
        Me.chkAllClient.UseVisualStyleBackColor = False
        '
        'chkUncheckAllClient
        '
        Me.chkUncheckAllClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAllClient.AutoCheck = False
        Me.chkUncheckAllClient.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllClient.Location = New System.Drawing.Point(486, 8)
        Me.chkUncheckAllClient.Name = "chkUncheckAllClient"
        Me.chkUncheckAllClient.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAllClient.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAllClient.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUncheckAllClient.Properties.AutoHeight = False
        Me.chkUncheckAllClient.Properties.AutoWidth = True
        Me.chkUncheckAllClient.Properties.Caption = ""
        Me.chkUncheckAllClient.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAllClient.Size = New System.Drawing.Size(19, 19)
        Me.chkUncheckAllClient.TabIndex = 60
        Me.chkUncheckAllClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllClient.ToolTip = "Uncheck All Clients"
        Me.chkUncheckAllClient.UseVisualStyleBackColor = False
        '
        'chkUncheckAllProcesses
        '
        Me.chkUncheckAllProcesses.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAllProcesses.AutoCheck = False
        Me.chkUncheckAllProcesses.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllProcesses.Location = New System.Drawing.Point(859, 8)
        Me.chkUncheckAllProcesses.Name = "chkUncheckAllProcesses"
        Me.chkUncheckAllProcesses.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAllProcesses.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAllProcesses.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUncheckAllProcesses.Properties.AutoHeight = False
        Me.chkUncheckAllProcesses.Properties.AutoWidth = True
        Me.chkUncheckAllProcesses.Properties.Caption = ""
        Me.chkUncheckAllProcesses.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAllProcesses.Size = New System.Drawing.Size(19, 19)
        Me.chkUncheckAllProcesses.TabIndex = 62
        Me.chkUncheckAllProcesses.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllProcesses.ToolTip = "Uncheck All Stages"
        Me.chkUncheckAllProcesses.UseVisualStyleBackColor = False
        '
        'chkAllProcesses
        '
        Me.chkAllProcesses.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAllProcesses.AutoCheck = False
        Me.chkAllProcesses.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllProcesses.EditValue = True
        Me.chkAllProcesses.Location = New System.Drawing.Point(839, 8)
        Me.chkAllProcesses.Name = "chkAllProcesses"
        Me.chkAllProcesses.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllProcesses.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllProcesses.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAllProcesses.Properties.AutoHeight = False
        Me.chkAllProcesses.Properties.AutoWidth = True
        Me.chkAllProcesses.Properties.Caption = ""
        Me.chkAllProcesses.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllProcesses.Size = New System.Drawing.Size(19, 19)
        Me.chkAllProcesses.TabIndex = 61
        Me.chkAllProcesses.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllProcesses.ToolTip = "Check All Stages"
        Me.chkAllProcesses.UseVisualStyleBackColor = False
        '
        'btnLoadPastPost
        '
        Me.btnLoadPastPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoadPastPost.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadPastPost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadPastPost.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadPastPost.ImageKey = ""
        Me.btnLoadPastPost.ImageOptions.ImageList = Me.ImageList2
        Me.btnLoadPastPost.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnLoadPastPost.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnLoadPastPost.Location = New System.Drawing.Point(550, 608)
        Me.btnLoadPastPost.Name = "btnLoadPastPost"
        Me.btnLoadPastPost.Size = New System.Drawing.Size(126, 27)
        Me.btnLoadPastPost.TabIndex = 63
        Me.btnLoadPastPost.Text = "Delinquency History"
        Me.btnLoadPastPost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadPastPost.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadPastPost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnLoadPastPost.UseVisualStyleBackColor = False
        '
        'btnTechCollect
        '
        Me.btnTechCollect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTechCollect.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(93, Byte), Integer))
        Me.btnTechCollect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTechCollect.FlatAppearance.BorderSize = 0
        Me.btnTechCollect.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(8, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.btnTechCollect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTechCollect.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnTechCollect.ForeColor = System.Drawing.Color.White
        Me.btnTechCollect.Image = New System.Drawing.Bitmap(My.Resources.Resources.tc_logo_light, New System.Drawing.Size(22, 22))
        Me.btnTechCollect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTechCollect.Location = New System.Drawing.Point(413, 608)
        Me.btnTechCollect.Name = "btnTechCollect"
        Me.btnTechCollect.Padding = New System.Windows.Forms.Padding(10, 0, 0, 2)
        Me.btnTechCollect.Size = New System.Drawing.Size(126, 27)
        Me.btnTechCollect.TabIndex = 64
        Me.btnTechCollect.Text = "   TechCollect.ai"
        Me.btnTechCollect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTechCollect.UseVisualStyleBackColor = False
        '
        'pbChkClntsHelp
        '
        Me.pbChkClntsHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbChkClntsHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbChkClntsHelp.Image = CType(resources.GetObject("pbChkClntsHelp.Image"), System.Drawing.Image)
        Me.pbChkClntsHelp.Location = New System.Drawing.Point(293, 8)
        Me.pbChkClntsHelp.Name = "pbChkClntsHelp"
        Me.pbChkClntsHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbChkClntsHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbChkClntsHelp.TabIndex = 125
        Me.pbChkClntsHelp.TabStop = False
        Me.pbChkClntsHelp.Tag = "77"
        '
        'pbChkStgsHelp
        '
        Me.pbChkStgsHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbChkStgsHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbChkStgsHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbChkStgsHelp.Image = CType(resources.GetObject("pbChkStgsHelp.Image"), System.Drawing.Image)
        Me.pbChkStgsHelp.Location = New System.Drawing.Point(731, 8)
        Me.pbChkStgsHelp.Name = "pbChkStgsHelp"
        Me.pbChkStgsHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbChkStgsHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbChkStgsHelp.TabIndex = 126
        Me.pbChkStgsHelp.TabStop = False
        Me.pbChkStgsHelp.Tag = "77"
        '
        'frmDelinquencyClientSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(884, 641)
        Me.Controls.Add(Me.pbChkStgsHelp)
        Me.Controls.Add(Me.pbChkClntsHelp)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.tvStages)
        Me.Controls.Add(Me.btnLoadPastPost)
        Me.Controls.Add(Me.btnTechCollect)
        Me.Controls.Add(Me.chkUncheckAllProcesses)
        Me.Controls.Add(Me.chkAllProcesses)
        Me.Controls.Add(Me.chkUncheckAllClient)
        Me.Controls.Add(Me.chkAllClient)
        Me.Controls.Add(Me.chkRunInterestProcess)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnProcess)
        Me.Controls.Add(Me.chkRunAutoApplication)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(735, 308)
        Me.Name = "frmDelinquencyClientSelect"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Client Selection"
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRunAutoApplication.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRunAutoApplication, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRunInterestProcess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRunInterestProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllClient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllClient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllProcesses.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllProcesses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllProcesses.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllProcesses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLoadPastPost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbChkClntsHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbChkStgsHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents btnProcess As ControlsLib.DJButton
    Friend WithEvents colInclude As DataGridViewCheckBoxColumn
    Friend WithEvents colClient As DataGridViewTextBoxColumn
    Friend WithEvents colConfigured As DataGridViewCheckBoxColumn
    Friend WithEvents colFill As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents tvStages As ControlsLib.DJTreeView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkRunAutoApplication As ControlsLib.TGCheckBox
    Friend WithEvents chkRunInterestProcess As ControlsLib.TGCheckBox
    Friend WithEvents chkAllClient As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAllClient As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAllProcesses As ControlsLib.TGCheckBox
    Friend WithEvents chkAllProcesses As ControlsLib.TGCheckBox
    Friend WithEvents btnLoadPastPost As ControlsLib.DJButton
    Friend WithEvents btnTechCollect As Button
    Friend WithEvents pbChkClntsHelp As PictureBox
    Friend WithEvents pbChkStgsHelp As PictureBox
End Class
