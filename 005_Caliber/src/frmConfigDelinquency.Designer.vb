<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigDelinquency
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigDelinquency))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNotificationProcess = New System.Windows.Forms.Label()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.chkUseStage = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colStage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSendLetter = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colTemplate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSendStatement = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colIncludeCoupon = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colAssessFees = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colNextActionDays = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnReset = New ControlsLib.DJButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.clbPostingCodes = New ControlsLib.TGCheckedListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New ControlsLib.DJToolStrip()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.tsbConfigureProcess = New System.Windows.Forms.ToolStripButton()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMinimum = New ControlsLib.DecimalTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtMaximum = New ControlsLib.DecimalTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbCostCenters = New ControlsLib.BMComboBox()
        Me.rdoSpecified = New ControlsLib.BMRadioButton()
        Me.rdoUseCharge = New ControlsLib.BMRadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.pnlCostCenter = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.chkUncheckAllStages = New ControlsLib.TGCheckBox()
        Me.chkCheckAllStages = New ControlsLib.TGCheckBox()
        Me.ndStartDays = New DevExpress.XtraEditors.SpinEdit()
        Me.pbProcAppHelp = New System.Windows.Forms.PictureBox()
        Me.pbChkStagesHelp = New System.Windows.Forms.PictureBox()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnReset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbPostingCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.txtMinimum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaximum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCostCenter.SuspendLayout()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllStages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllStages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndStartDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbProcAppHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbChkStagesHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Delinquency Process"
        '
        'lblNotificationProcess
        '
        Me.lblNotificationProcess.AutoSize = True
        Me.lblNotificationProcess.BackColor = System.Drawing.Color.Transparent
        Me.lblNotificationProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotificationProcess.Location = New System.Drawing.Point(122, 4)
        Me.lblNotificationProcess.Name = "lblNotificationProcess"
        Me.lblNotificationProcess.Size = New System.Drawing.Size(55, 16)
        Me.lblNotificationProcess.TabIndex = 1
        Me.lblNotificationProcess.Text = "Label2"
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chkUseStage, Me.colStage, Me.colSendLetter, Me.colTemplate, Me.colSendStatement, Me.colIncludeCoupon, Me.colAssessFees, Me.colNextActionDays, Me.colFill2})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(0, 21)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(774, 171)
        Me.dgMain.TabIndex = 15
        '
        'chkUseStage
        '
        Me.chkUseStage.HeaderText = ""
        Me.chkUseStage.Name = "chkUseStage"
        Me.chkUseStage.Width = 28
        '
        'colStage
        '
        Me.colStage.HeaderText = "Stage"
        Me.colStage.Name = "colStage"
        Me.colStage.ReadOnly = True
        '
        'colSendLetter
        '
        Me.colSendLetter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Wingdings", 8.25!)
        DataGridViewCellStyle4.NullValue = False
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSendLetter.DefaultCellStyle = DataGridViewCellStyle4
        Me.colSendLetter.HeaderText = "Send Letter"
        Me.colSendLetter.MinimumWidth = 70
        Me.colSendLetter.Name = "colSendLetter"
        Me.colSendLetter.ReadOnly = True
        Me.colSendLetter.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSendLetter.Width = 70
        '
        'colTemplate
        '
        Me.colTemplate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTemplate.DefaultCellStyle = DataGridViewCellStyle5
        Me.colTemplate.HeaderText = "Template"
        Me.colTemplate.Name = "colTemplate"
        Me.colTemplate.ReadOnly = True
        Me.colTemplate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTemplate.Width = 56
        '
        'colSendStatement
        '
        Me.colSendStatement.HeaderText = "Send Statement"
        Me.colSendStatement.Name = "colSendStatement"
        Me.colSendStatement.ReadOnly = True
        '
        'colIncludeCoupon
        '
        Me.colIncludeCoupon.HeaderText = "Include Coupon"
        Me.colIncludeCoupon.Name = "colIncludeCoupon"
        Me.colIncludeCoupon.ReadOnly = True
        '
        'colAssessFees
        '
        Me.colAssessFees.HeaderText = "Assess Fees"
        Me.colAssessFees.Name = "colAssessFees"
        Me.colAssessFees.ReadOnly = True
        '
        'colNextActionDays
        '
        Me.colNextActionDays.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colNextActionDays.DefaultCellStyle = DataGridViewCellStyle6
        Me.colNextActionDays.HeaderText = "Next Action Days"
        Me.colNextActionDays.Name = "colNextActionDays"
        Me.colNextActionDays.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNextActionDays.Width = 95
        '
        'colFill2
        '
        Me.colFill2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill2.HeaderText = ""
        Me.colFill2.Name = "colFill2"
        Me.colFill2.ReadOnly = True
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
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 2
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(632, 531)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 33
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 3
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(712, 531)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 32
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReset.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.ImageKey = ""
        Me.btnReset.ImageOptions.ImageIndex = 4
        Me.btnReset.ImageOptions.ImageList = Me.ImageList1
        Me.btnReset.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnReset.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnReset.Location = New System.Drawing.Point(10, 531)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(74, 27)
        Me.btnReset.TabIndex = 16
        Me.btnReset.Text = " Reset"
        Me.btnReset.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReset.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(388, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(276, 13)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Days after initial charge posting date to initiate process:"
        '
        'clbPostingCodes
        '
        Me.clbPostingCodes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbPostingCodes.CheckOnClick = True
        Me.clbPostingCodes.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbPostingCodes.FormattingEnabled = False
        Me.clbPostingCodes.IntegralHeight = False
        Me.clbPostingCodes.Location = New System.Drawing.Point(12, 98)
        Me.clbPostingCodes.Name = "clbPostingCodes"
        Me.clbPostingCodes.Size = New System.Drawing.Size(774, 157)
        Me.clbPostingCodes.Sorted = False
        Me.clbPostingCodes.TabIndex = 36
        Me.clbPostingCodes.ThreeDCheckBoxes = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(300, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Check all charge posting codes that this process will apply to:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(0, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(294, 13)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Checked stages will be used for this client and this process. "
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.pbChkStagesHelp)
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        Me.Panel1.Controls.Add(Me.dgMain)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.barDockControlLeft)
        Me.Panel1.Controls.Add(Me.barDockControlRight)
        Me.Panel1.Controls.Add(Me.barDockControlTop)
        Me.Panel1.Location = New System.Drawing.Point(12, 288)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(774, 217)
        Me.Panel1.TabIndex = 39
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Controls.Add(Me.barDockControlBottom)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl1)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl2)
        Me.ToolStrip1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ToolStrip1.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ToolStrip1.Items.Add(Me.tsbConfigureProcess)
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 185)
        Me.ToolStrip1.MinimumSize = New System.Drawing.Size(0, 32)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(774, 32)
        Me.ToolStrip1.TabIndex = 39
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(774, 0)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl1.Manager = Nothing
        Me.BarDockControl1.Size = New System.Drawing.Size(774, 0)
        '
        'tsbConfigureProcess
        '
        Me.tsbConfigureProcess.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbConfigureProcess.Image = CType(resources.GetObject("tsbConfigureProcess.Image"), System.Drawing.Image)
        Me.tsbConfigureProcess.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbConfigureProcess.Name = "tsbConfigureProcess"
        Me.tsbConfigureProcess.Size = New System.Drawing.Size(23, 22)
        Me.tsbConfigureProcess.Text = "Configure Stage"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(774, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl2.Size = New System.Drawing.Size(774, 31)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 217)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(774, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 217)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(12, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(243, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Minimum charge amount for delinquency process:"
        '
        'txtMinimum
        '
        Me.txtMinimum.AcceptsReturn = False
        Me.txtMinimum.AllowNegative = False
        Me.txtMinimum.AutoCompleteCustomSource = Nothing
        Me.txtMinimum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMinimum.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMinimum.EditValue = "0.00"
        Me.txtMinimum.Location = New System.Drawing.Point(280, 27)
        Me.txtMinimum.MaximumDecimalPlaces = 2147483647
        Me.txtMinimum.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMinimum.Name = "txtMinimum"
        Me.txtMinimum.PasswordChar = ""
        Me.txtMinimum.ShortCutsEnabled = False
        Me.txtMinimum.Size = New System.Drawing.Size(47, 20)
        Me.txtMinimum.TabIndex = 41
        Me.txtMinimum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(258, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "$"
        '
        'txtMaximum
        '
        Me.txtMaximum.AcceptsReturn = False
        Me.txtMaximum.AllowNegative = False
        Me.txtMaximum.AutoCompleteCustomSource = Nothing
        Me.txtMaximum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMaximum.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMaximum.EditValue = "0.00"
        Me.txtMaximum.Location = New System.Drawing.Point(280, 51)
        Me.txtMaximum.MaximumDecimalPlaces = 2147483647
        Me.txtMaximum.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMaximum.Name = "txtMaximum"
        Me.txtMaximum.PasswordChar = ""
        Me.txtMaximum.ShortCutsEnabled = False
        Me.txtMaximum.Size = New System.Drawing.Size(47, 20)
        Me.txtMaximum.TabIndex = 44
        Me.txtMaximum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(12, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(247, 13)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "Maximum charge amount for delinquency process:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(258, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 13)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "$"
        '
        'cmbCostCenters
        '
        Me.cmbCostCenters.AutoCompleteCustomSource = resources.GetObject("cmbCostCenters.AutoCompleteCustomSource")
        Me.cmbCostCenters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbCostCenters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbCostCenters.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbCostCenters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCostCenters.DropDownWidth = 0
        Me.cmbCostCenters.DroppedDown = False
        Me.cmbCostCenters.FormattingEnabled = False
        Me.cmbCostCenters.Location = New System.Drawing.Point(23, 41)
        Me.cmbCostCenters.MaxDropDownItems = 7
        Me.cmbCostCenters.Name = "cmbCostCenters"
        Me.cmbCostCenters.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCostCenters.Size = New System.Drawing.Size(189, 20)
        Me.cmbCostCenters.Sorted = False
        Me.cmbCostCenters.TabIndex = 46
        '
        'rdoSpecified
        '
        Me.rdoSpecified.AutoSize = True
        Me.rdoSpecified.Location = New System.Drawing.Point(222, 44)
        Me.rdoSpecified.Name = "rdoSpecified"
        Me.rdoSpecified.Size = New System.Drawing.Size(173, 17)
        Me.rdoSpecified.TabIndex = 47
        Me.rdoSpecified.Text = "Always use default cost center"
        Me.rdoSpecified.UseVisualStyleBackColor = False
        '
        'rdoUseCharge
        '
        Me.rdoUseCharge.AutoSize = True
        Me.rdoUseCharge.Checked = True
        Me.rdoUseCharge.Location = New System.Drawing.Point(222, 25)
        Me.rdoUseCharge.Name = "rdoUseCharge"
        Me.rdoUseCharge.Size = New System.Drawing.Size(136, 17)
        Me.rdoUseCharge.TabIndex = 48
        Me.rdoUseCharge.TabStop = True
        Me.rdoUseCharge.Text = "Use charge cost center"
        Me.rdoUseCharge.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(9, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(283, 13)
        Me.Label9.TabIndex = 49
        Me.Label9.Text = "When posting delinquency fees, use the following settings:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(20, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 13)
        Me.Label10.TabIndex = 50
        Me.Label10.Text = "Default Cost Center"
        '
        'pbHelp
        '
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(370, 26)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 113
        Me.pbHelp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbHelp, "Click to get help with this setting")
        '
        'pnlCostCenter
        '
        Me.pnlCostCenter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCostCenter.BackColor = System.Drawing.Color.Transparent
        Me.pnlCostCenter.Controls.Add(Me.pbHelp)
        Me.pnlCostCenter.Controls.Add(Me.Label10)
        Me.pnlCostCenter.Controls.Add(Me.Label9)
        Me.pnlCostCenter.Controls.Add(Me.rdoUseCharge)
        Me.pnlCostCenter.Controls.Add(Me.cmbCostCenters)
        Me.pnlCostCenter.Controls.Add(Me.rdoSpecified)
        Me.pnlCostCenter.Location = New System.Drawing.Point(379, 28)
        Me.pnlCostCenter.Name = "pnlCostCenter"
        Me.pnlCostCenter.Size = New System.Drawing.Size(407, 70)
        Me.pnlCostCenter.TabIndex = 114
        Me.pnlCostCenter.Visible = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(86, 261)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAll.TabIndex = 124
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(12, 261)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Size = New System.Drawing.Size(68, 19)
        Me.chkCheckAll.TabIndex = 123
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'chkUncheckAllStages
        '
        Me.chkUncheckAllStages.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAllStages.AutoCheck = False
        Me.chkUncheckAllStages.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllStages.Location = New System.Drawing.Point(86, 511)
        Me.chkUncheckAllStages.Name = "chkUncheckAllStages"
        Me.chkUncheckAllStages.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAllStages.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAllStages.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAllStages.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAllStages.Properties.Caption = "Uncheck All"
        Me.chkUncheckAllStages.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAllStages.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAllStages.TabIndex = 126
        Me.chkUncheckAllStages.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllStages.UseVisualStyleBackColor = False
        '
        'chkCheckAllStages
        '
        Me.chkCheckAllStages.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAllStages.AutoCheck = False
        Me.chkCheckAllStages.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllStages.EditValue = True
        Me.chkCheckAllStages.Location = New System.Drawing.Point(12, 511)
        Me.chkCheckAllStages.Name = "chkCheckAllStages"
        Me.chkCheckAllStages.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAllStages.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAllStages.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAllStages.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAllStages.Properties.Caption = "Check All"
        Me.chkCheckAllStages.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAllStages.Size = New System.Drawing.Size(68, 19)
        Me.chkCheckAllStages.TabIndex = 125
        Me.chkCheckAllStages.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllStages.UseVisualStyleBackColor = False
        '
        'ndStartDays
        '
        Me.ndStartDays.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ndStartDays.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndStartDays.Location = New System.Drawing.Point(736, 6)
        Me.ndStartDays.Name = "ndStartDays"
        Me.ndStartDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndStartDays.Properties.IsFloatValue = False
        Me.ndStartDays.Properties.Mask.EditMask = "N00"
        Me.ndStartDays.Size = New System.Drawing.Size(50, 20)
        Me.ndStartDays.TabIndex = 127
        '
        'pbProcAppHelp
        '
        Me.pbProcAppHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbProcAppHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbProcAppHelp.Image = CType(resources.GetObject("pbProcAppHelp.Image"), System.Drawing.Image)
        Me.pbProcAppHelp.Location = New System.Drawing.Point(312, 79)
        Me.pbProcAppHelp.Name = "pbProcAppHelp"
        Me.pbProcAppHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbProcAppHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbProcAppHelp.TabIndex = 128
        Me.pbProcAppHelp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbProcAppHelp, "Click to get help with this setting")
        '
        'pbChkStagesHelp
        '
        Me.pbChkStagesHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbChkStagesHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbChkStagesHelp.Image = CType(resources.GetObject("pbChkStagesHelp.Image"), System.Drawing.Image)
        Me.pbChkStagesHelp.Location = New System.Drawing.Point(290, 3)
        Me.pbChkStagesHelp.Name = "pbChkStagesHelp"
        Me.pbChkStagesHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbChkStagesHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbChkStagesHelp.TabIndex = 129
        Me.pbChkStagesHelp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbChkStagesHelp, "Click to get help with this setting")
        '
        'frmConfigDelinquency
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(798, 570)
        Me.Controls.Add(Me.pbProcAppHelp)
        Me.Controls.Add(Me.ndStartDays)
        Me.Controls.Add(Me.chkUncheckAllStages)
        Me.Controls.Add(Me.chkCheckAllStages)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.pnlCostCenter)
        Me.Controls.Add(Me.txtMaximum)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtMinimum)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.clbPostingCodes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.lblNotificationProcess)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(768, 602)
        Me.Name = "frmConfigDelinquency"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "View/Modify Delinquency Process"
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnReset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbPostingCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.txtMinimum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaximum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCostCenter.ResumeLayout(False)
        Me.pnlCostCenter.PerformLayout()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllStages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllStages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndStartDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbProcAppHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbChkStagesHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblNotificationProcess As System.Windows.Forms.Label
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnReset As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkUseStage As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colStage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSendLetter As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colTemplate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSendStatement As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colIncludeCoupon As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colAssessFees As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colNextActionDays As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clbPostingCodes As ControlsLib.TGCheckedListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As ControlsLib.DJToolStrip
    Friend WithEvents tsbConfigureProcess As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMinimum As ControlsLib.DecimalTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMaximum As ControlsLib.DecimalTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbCostCenters As ControlsLib.BMComboBox
    Friend WithEvents rdoSpecified As ControlsLib.BMRadioButton
    Friend WithEvents rdoUseCharge As ControlsLib.BMRadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pbHelp As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCostCenter As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents dgMain As ControlsLib.DJWindowsDataGridView
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAllStages As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAllStages As ControlsLib.TGCheckBox
    Friend WithEvents ndStartDays As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents pbChkStagesHelp As System.Windows.Forms.PictureBox
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents pbProcAppHelp As System.Windows.Forms.PictureBox
End Class
