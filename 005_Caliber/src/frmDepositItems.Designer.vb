<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDepositItems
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDepositItems))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl10 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl14 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl18 = New DevExpress.XtraBars.BarDockControl()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.lblDepositDate = New DevExpress.XtraEditors.LabelControl()
		Me.lblOpenDate = New DevExpress.XtraEditors.LabelControl()
		Me.lblStatus = New DevExpress.XtraEditors.LabelControl()
		Me.lblAccount = New DevExpress.XtraEditors.LabelControl()
		Me.lblClient = New DevExpress.XtraEditors.LabelControl()
		Me.Label5 = New DevExpress.XtraEditors.LabelControl()
		Me.Label4 = New DevExpress.XtraEditors.LabelControl()
		Me.Label3 = New DevExpress.XtraEditors.LabelControl()
		Me.Label2 = New DevExpress.XtraEditors.LabelControl()
		Me.Label1 = New DevExpress.XtraEditors.LabelControl()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.lblTotal = New DevExpress.XtraEditors.LabelControl()
		Me.Label7 = New DevExpress.XtraEditors.LabelControl()
		Me.btnClose = New ControlsLib.DJButton()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.dgMain = New ControlsLib.DJDataGridView()
		Me.colFrom = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colCheckNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.imgL = New System.Windows.Forms.ImageList(Me.components)
		Me.pd1 = New System.Windows.Forms.PrintDialog()
		Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
		Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
		Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
		Me.Bar1 = New DevExpress.XtraBars.Bar()
		Me.bbiAdd = New DevExpress.XtraBars.BarButtonItem()
		Me.bbiRemove = New DevExpress.XtraBars.BarButtonItem()
		Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
		Me.bbiMove = New DevExpress.XtraBars.BarButtonItem()
		Me.bbiDeposit = New DevExpress.XtraBars.BarButtonItem()
		Me.bbiView = New DevExpress.XtraBars.BarButtonItem()
		Me.bbiReopen = New DevExpress.XtraBars.BarButtonItem()
		Me.bbiDepositSlip = New DevExpress.XtraBars.BarButtonItem()
		Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
		Me.bbiAddItem = New DevExpress.XtraBars.BarButtonItem()
		Me.BarDockControl9 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl11 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl12 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl13 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl15 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl16 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl17 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl19 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl20 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl21 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl22 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl23 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl24 = New DevExpress.XtraBars.BarDockControl()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'barDockControlBottom
		'
		Me.barDockControlBottom.CausesValidation = False
		Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.barDockControlBottom.Location = New System.Drawing.Point(0, 3)
		Me.barDockControlBottom.Manager = Nothing
		Me.barDockControlBottom.Size = New System.Drawing.Size(423, 0)
		'
		'BarDockControl2
		'
		Me.BarDockControl2.CausesValidation = False
		Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.BarDockControl2.Location = New System.Drawing.Point(0, 3)
		Me.BarDockControl2.Manager = Nothing
		Me.BarDockControl2.Size = New System.Drawing.Size(423, 0)
		'
		'BarDockControl10
		'
		Me.BarDockControl10.CausesValidation = False
		Me.BarDockControl10.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.BarDockControl10.Location = New System.Drawing.Point(0, 3)
		Me.BarDockControl10.Manager = Nothing
		Me.BarDockControl10.Size = New System.Drawing.Size(423, 0)
		'
		'BarDockControl14
		'
		Me.BarDockControl14.CausesValidation = False
		Me.BarDockControl14.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.BarDockControl14.Location = New System.Drawing.Point(0, 3)
		Me.BarDockControl14.Manager = Nothing
		Me.BarDockControl14.Size = New System.Drawing.Size(423, 0)
		'
		'BarDockControl18
		'
		Me.BarDockControl18.CausesValidation = False
		Me.BarDockControl18.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.BarDockControl18.Location = New System.Drawing.Point(0, 3)
		Me.BarDockControl18.Manager = Nothing
		Me.BarDockControl18.Size = New System.Drawing.Size(423, 0)
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 6)
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
		'
		'Panel1
		'
		Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel1.BackColor = System.Drawing.Color.Transparent
		Me.Panel1.Controls.Add(Me.lblDepositDate)
		Me.Panel1.Controls.Add(Me.lblOpenDate)
		Me.Panel1.Controls.Add(Me.lblStatus)
		Me.Panel1.Controls.Add(Me.lblAccount)
		Me.Panel1.Controls.Add(Me.lblClient)
		Me.Panel1.Controls.Add(Me.Label5)
		Me.Panel1.Controls.Add(Me.Label4)
		Me.Panel1.Controls.Add(Me.Label3)
		Me.Panel1.Controls.Add(Me.Label2)
		Me.Panel1.Controls.Add(Me.Label1)
		Me.Panel1.Location = New System.Drawing.Point(0, 28)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(423, 71)
		Me.Panel1.TabIndex = 2
		'
		'lblDepositDate
		'
		Me.lblDepositDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblDepositDate.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.lblDepositDate.Appearance.Options.UseBackColor = True
		Me.lblDepositDate.Location = New System.Drawing.Point(343, 50)
		Me.lblDepositDate.Name = "lblDepositDate"
		Me.lblDepositDate.Size = New System.Drawing.Size(69, 13)
		Me.lblDepositDate.TabIndex = 9
		Me.lblDepositDate.Text = "lblDepositDate"
		'
		'lblOpenDate
		'
		Me.lblOpenDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblOpenDate.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.lblOpenDate.Appearance.Options.UseBackColor = True
		Me.lblOpenDate.Location = New System.Drawing.Point(343, 29)
		Me.lblOpenDate.Name = "lblOpenDate"
		Me.lblOpenDate.Size = New System.Drawing.Size(59, 13)
		Me.lblOpenDate.TabIndex = 8
		Me.lblOpenDate.Text = "lblOpenDate"
		'
		'lblStatus
		'
		Me.lblStatus.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.lblStatus.Appearance.Options.UseBackColor = True
		Me.lblStatus.Location = New System.Drawing.Point(62, 50)
		Me.lblStatus.Name = "lblStatus"
		Me.lblStatus.Size = New System.Drawing.Size(41, 13)
		Me.lblStatus.TabIndex = 7
		Me.lblStatus.Text = "lblStatus"
		'
		'lblAccount
		'
		Me.lblAccount.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.lblAccount.Appearance.Options.UseBackColor = True
		Me.lblAccount.Location = New System.Drawing.Point(62, 29)
		Me.lblAccount.Name = "lblAccount"
		Me.lblAccount.Size = New System.Drawing.Size(49, 13)
		Me.lblAccount.TabIndex = 6
		Me.lblAccount.Text = "lblAccount"
		'
		'lblClient
		'
		Me.lblClient.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.lblClient.Appearance.Options.UseBackColor = True
		Me.lblClient.Location = New System.Drawing.Point(62, 8)
		Me.lblClient.Name = "lblClient"
		Me.lblClient.Size = New System.Drawing.Size(37, 13)
		Me.lblClient.TabIndex = 5
		Me.lblClient.Text = "lblClient"
		'
		'Label5
		'
		Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label5.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Appearance.Options.UseBackColor = True
		Me.Label5.Location = New System.Drawing.Point(265, 50)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(66, 13)
		Me.Label5.TabIndex = 4
		Me.Label5.Text = "Deposit Date:"
		'
		'Label4
		'
		Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label4.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Appearance.Options.UseBackColor = True
		Me.Label4.Location = New System.Drawing.Point(275, 29)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(56, 13)
		Me.Label4.TabIndex = 3
		Me.Label4.Text = "Open Date:"
		'
		'Label3
		'
		Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Appearance.Options.UseBackColor = True
		Me.Label3.Location = New System.Drawing.Point(7, 50)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(35, 13)
		Me.Label3.TabIndex = 2
		Me.Label3.Text = "Status:"
		'
		'Label2
		'
		Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Appearance.Options.UseBackColor = True
		Me.Label2.Location = New System.Drawing.Point(7, 29)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(43, 13)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "Account:"
		'
		'Label1
		'
		Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Appearance.Options.UseBackColor = True
		Me.Label1.Location = New System.Drawing.Point(7, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(31, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Client:"
		'
		'Panel2
		'
		Me.Panel2.BackColor = System.Drawing.Color.Transparent
		Me.Panel2.Controls.Add(Me.lblTotal)
		Me.Panel2.Controls.Add(Me.Label7)
		Me.Panel2.Controls.Add(Me.btnClose)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel2.Location = New System.Drawing.Point(0, 451)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(423, 71)
		Me.Panel2.TabIndex = 3
		'
		'lblTotal
		'
		Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblTotal.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.lblTotal.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotal.Appearance.Options.UseBackColor = True
		Me.lblTotal.Appearance.Options.UseFont = True
		Me.lblTotal.Location = New System.Drawing.Point(337, 10)
		Me.lblTotal.Name = "lblTotal"
		Me.lblTotal.Size = New System.Drawing.Size(42, 13)
		Me.lblTotal.TabIndex = 16
		Me.lblTotal.Text = "lblTotal"
		'
		'Label7
		'
		Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label7.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Appearance.ForeColor = System.Drawing.Color.White
		Me.Label7.Appearance.Options.UseBackColor = True
		Me.Label7.Appearance.Options.UseForeColor = True
		Me.Label7.Location = New System.Drawing.Point(303, 10)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(28, 13)
		Me.Label7.TabIndex = 15
		Me.Label7.Text = "Total:"
		'
		'btnClose
		'
		Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnClose.ImageKey = ""
		Me.btnClose.ImageOptions.ImageIndex = 8
		Me.btnClose.ImageOptions.ImageList = Me.ImageList1
		Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		Me.btnClose.Location = New System.Drawing.Point(346, 41)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Size = New System.Drawing.Size(74, 27)
		Me.btnClose.TabIndex = 13
		Me.btnClose.Text = " Exit"
		Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnClose.UseVisualStyleBackColor = False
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
		Me.ImageList1.Images.SetKeyName(9, "PropertiesHS.png")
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
		DataGridViewCellStyle1.BackColor = System.Drawing.Color.AliceBlue
		Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
		Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dgMain.AutoSelectFirstRow = True
		Me.dgMain.AutoSizeColumnsMode = Nothing
		Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
		Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
		Me.dgMain.Cells = Nothing
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
		Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFrom, Me.colCheckNumber, Me.colAmount})
		Me.dgMain.CurrentCell = Nothing
		Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
		Me.dgMain.CustomDraw = False
		Me.dgMain.CustomSort = False
		Me.dgMain.DisableColumnChanging = False
		Me.dgMain.DisableReorder = False
		Me.dgMain.ExtraViewSettingsString = ""
		Me.dgMain.Location = New System.Drawing.Point(0, 100)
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
		Me.dgMain.Size = New System.Drawing.Size(423, 355)
		Me.dgMain.TabIndex = 4
		Me.dgMain.ViewSettingsFolderName = "Caliber"
		'
		'colFrom
		'
		Me.colFrom.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
		Me.colFrom.HeaderText = "From"
		Me.colFrom.Name = "colFrom"
		Me.colFrom.ReadOnly = True
		'
		'colCheckNumber
		'
		Me.colCheckNumber.HeaderText = "Check #"
		Me.colCheckNumber.Name = "colCheckNumber"
		Me.colCheckNumber.ReadOnly = True
		'
		'colAmount
		'
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.colAmount.DefaultCellStyle = DataGridViewCellStyle3
		Me.colAmount.HeaderText = "Amount"
		Me.colAmount.Name = "colAmount"
		Me.colAmount.ReadOnly = True
		'
		'imgL
		'
		Me.imgL.ImageStream = CType(resources.GetObject("imgL.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.imgL.TransparentColor = System.Drawing.Color.Transparent
		Me.imgL.Images.SetKeyName(0, "0.gif")
		Me.imgL.Images.SetKeyName(1, "1.gif")
		Me.imgL.Images.SetKeyName(2, "2.gif")
		Me.imgL.Images.SetKeyName(3, "3.gif")
		Me.imgL.Images.SetKeyName(4, "4.gif")
		Me.imgL.Images.SetKeyName(5, "5.gif")
		Me.imgL.Images.SetKeyName(6, "6.gif")
		Me.imgL.Images.SetKeyName(7, "7.gif")
		Me.imgL.Images.SetKeyName(8, "8.gif")
		Me.imgL.Images.SetKeyName(9, "9.gif")
		Me.imgL.Images.SetKeyName(10, "A.gif")
		Me.imgL.Images.SetKeyName(11, "B.gif")
		Me.imgL.Images.SetKeyName(12, "C.gif")
		Me.imgL.Images.SetKeyName(13, "D.gif")
		Me.imgL.Images.SetKeyName(14, "spc.gif")
		'
		'pd1
		'
		Me.pd1.UseEXDialog = True
		'
		'barDockControlTop
		'
		Me.barDockControlTop.CausesValidation = False
		Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
		Me.barDockControlTop.Manager = Nothing
		Me.barDockControlTop.Size = New System.Drawing.Size(423, 0)
		'
		'barDockControlLeft
		'
		Me.barDockControlLeft.CausesValidation = False
		Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
		Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
		Me.barDockControlLeft.Manager = Nothing
		Me.barDockControlLeft.Size = New System.Drawing.Size(0, 522)
		'
		'barDockControlRight
		'
		Me.barDockControlRight.CausesValidation = False
		Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
		Me.barDockControlRight.Location = New System.Drawing.Point(423, 0)
		Me.barDockControlRight.Manager = Nothing
		Me.barDockControlRight.Size = New System.Drawing.Size(0, 522)
		'
		'BarDockControl1
		'
		Me.BarDockControl1.CausesValidation = False
		Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
		Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl1.Manager = Nothing
		Me.BarDockControl1.Size = New System.Drawing.Size(423, 0)
		'
		'BarDockControl3
		'
		Me.BarDockControl3.CausesValidation = False
		Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
		Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl3.Manager = Nothing
		Me.BarDockControl3.Size = New System.Drawing.Size(0, 522)
		'
		'BarDockControl4
		'
		Me.BarDockControl4.CausesValidation = False
		Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
		Me.BarDockControl4.Location = New System.Drawing.Point(423, 0)
		Me.BarDockControl4.Manager = Nothing
		Me.BarDockControl4.Size = New System.Drawing.Size(0, 522)
		'
		'StandaloneBarDockControl1
		'
		Me.StandaloneBarDockControl1.CausesValidation = False
		Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
		Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 0)
		Me.StandaloneBarDockControl1.Manager = Me.BarManager1
		Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
		Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(423, 26)
		Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
		'
		'BarManager1
		'
		Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
		Me.BarManager1.DockControls.Add(Me.BarDockControl5)
		Me.BarManager1.DockControls.Add(Me.BarDockControl6)
		Me.BarManager1.DockControls.Add(Me.BarDockControl7)
		Me.BarManager1.DockControls.Add(Me.BarDockControl8)
		Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
		Me.BarManager1.Form = Me
		Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiAddItem, Me.bbiAdd, Me.bbiRemove, Me.bbiDelete, Me.bbiMove, Me.bbiDeposit, Me.bbiView, Me.bbiReopen, Me.bbiDepositSlip})
		Me.BarManager1.MaxItemId = 9
		'
		'Bar1
		'
		Me.Bar1.BarName = "Tools"
		Me.Bar1.DockCol = 0
		Me.Bar1.DockRow = 0
		Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
		Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAdd), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiRemove), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiMove), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDeposit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiView), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiReopen), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDepositSlip, True)})
		Me.Bar1.OptionsBar.AllowQuickCustomization = False
		Me.Bar1.OptionsBar.DisableClose = True
		Me.Bar1.OptionsBar.DisableCustomization = True
		Me.Bar1.OptionsBar.DrawDragBorder = False
		Me.Bar1.OptionsBar.DrawSizeGrip = True
		Me.Bar1.OptionsBar.UseWholeRow = True
		Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
		Me.Bar1.Text = "Tools"
		'
		'bbiAdd
		'
		Me.bbiAdd.Caption = "Add Deposit Item"
		Me.bbiAdd.Id = 1
		Me.bbiAdd.ImageOptions.ImageUri.Uri = "AddItem;Size16x16"
		Me.bbiAdd.Name = "bbiAdd"
		'
		'bbiRemove
		'
		Me.bbiRemove.Caption = "Remove Item from this Deposit Slip"
		Me.bbiRemove.Id = 2
		Me.bbiRemove.ImageOptions.ImageUri.Uri = "Clear;Size16x16"
		Me.bbiRemove.Name = "bbiRemove"
		'
		'bbiDelete
		'
		Me.bbiDelete.Caption = "Delete Item"
		Me.bbiDelete.Id = 3
		Me.bbiDelete.ImageOptions.ImageUri.Uri = "Delete;Size16x16"
		Me.bbiDelete.ImageOptions.LargeImage = CType(resources.GetObject("bbiDelete.ImageOptions.LargeImage"), System.Drawing.Image)
		Me.bbiDelete.Name = "bbiDelete"
		'
		'bbiMove
		'
		Me.bbiMove.Caption = "Move Item to Another Deposit Slip"
		Me.bbiMove.Id = 4
		Me.bbiMove.ImageOptions.ImageUri.Uri = "Replace;Size16x16"
		Me.bbiMove.Name = "bbiMove"
		'
		'bbiDeposit
		'
		Me.bbiDeposit.Caption = "Make Deposit (Close)"
		Me.bbiDeposit.Id = 5
		Me.bbiDeposit.ImageOptions.ImageUri.Uri = "Close;Size16x16"
		Me.bbiDeposit.Name = "bbiDeposit"
		'
		'bbiView
		'
		Me.bbiView.Caption = "View Deposit Slip"
		Me.bbiView.Id = 6
		Me.bbiView.ImageOptions.ImageUri.Uri = "Preview;Size16x16"
		Me.bbiView.Name = "bbiView"
		'
		'bbiReopen
		'
		Me.bbiReopen.Caption = "Reopen this Deposit"
		Me.bbiReopen.Id = 7
		Me.bbiReopen.ImageOptions.ImageUri.Uri = "Up;Size16x16"
		Me.bbiReopen.Name = "bbiReopen"
		'
		'bbiDepositSlip
		'
		Me.bbiDepositSlip.Caption = "Generate Deposit Slip"
		Me.bbiDepositSlip.Id = 8
		Me.bbiDepositSlip.ImageOptions.ImageUri.Uri = "Edit;Size16x16"
		Me.bbiDepositSlip.Name = "bbiDepositSlip"
		'
		'BarDockControl5
		'
		Me.BarDockControl5.CausesValidation = False
		Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
		Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl5.Manager = Me.BarManager1
		Me.BarDockControl5.Size = New System.Drawing.Size(423, 0)
		'
		'BarDockControl6
		'
		Me.BarDockControl6.CausesValidation = False
		Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.BarDockControl6.Location = New System.Drawing.Point(0, 522)
		Me.BarDockControl6.Manager = Me.BarManager1
		Me.BarDockControl6.Size = New System.Drawing.Size(423, 0)
		'
		'BarDockControl7
		'
		Me.BarDockControl7.CausesValidation = False
		Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
		Me.BarDockControl7.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl7.Manager = Me.BarManager1
		Me.BarDockControl7.Size = New System.Drawing.Size(0, 522)
		'
		'BarDockControl8
		'
		Me.BarDockControl8.CausesValidation = False
		Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
		Me.BarDockControl8.Location = New System.Drawing.Point(423, 0)
		Me.BarDockControl8.Manager = Me.BarManager1
		Me.BarDockControl8.Size = New System.Drawing.Size(0, 522)
		'
		'bbiAddItem
		'
		Me.bbiAddItem.Caption = "Add Item"
		Me.bbiAddItem.Id = 0
		Me.bbiAddItem.Name = "bbiAddItem"
		'
		'BarDockControl9
		'
		Me.BarDockControl9.CausesValidation = False
		Me.BarDockControl9.Dock = System.Windows.Forms.DockStyle.Top
		Me.BarDockControl9.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl9.Manager = Nothing
		Me.BarDockControl9.Size = New System.Drawing.Size(423, 0)
		'
		'BarDockControl11
		'
		Me.BarDockControl11.CausesValidation = False
		Me.BarDockControl11.Dock = System.Windows.Forms.DockStyle.Left
		Me.BarDockControl11.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl11.Manager = Nothing
		Me.BarDockControl11.Size = New System.Drawing.Size(0, 522)
		'
		'BarDockControl12
		'
		Me.BarDockControl12.CausesValidation = False
		Me.BarDockControl12.Dock = System.Windows.Forms.DockStyle.Right
		Me.BarDockControl12.Location = New System.Drawing.Point(423, 0)
		Me.BarDockControl12.Manager = Nothing
		Me.BarDockControl12.Size = New System.Drawing.Size(0, 522)
		'
		'BarDockControl13
		'
		Me.BarDockControl13.CausesValidation = False
		Me.BarDockControl13.Dock = System.Windows.Forms.DockStyle.Top
		Me.BarDockControl13.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl13.Manager = Nothing
		Me.BarDockControl13.Size = New System.Drawing.Size(423, 0)
		'
		'BarDockControl15
		'
		Me.BarDockControl15.CausesValidation = False
		Me.BarDockControl15.Dock = System.Windows.Forms.DockStyle.Left
		Me.BarDockControl15.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl15.Manager = Nothing
		Me.BarDockControl15.Size = New System.Drawing.Size(0, 522)
		'
		'BarDockControl16
		'
		Me.BarDockControl16.CausesValidation = False
		Me.BarDockControl16.Dock = System.Windows.Forms.DockStyle.Right
		Me.BarDockControl16.Location = New System.Drawing.Point(423, 0)
		Me.BarDockControl16.Manager = Nothing
		Me.BarDockControl16.Size = New System.Drawing.Size(0, 522)
		'
		'BarDockControl17
		'
		Me.BarDockControl17.CausesValidation = False
		Me.BarDockControl17.Dock = System.Windows.Forms.DockStyle.Top
		Me.BarDockControl17.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl17.Manager = Nothing
		Me.BarDockControl17.Size = New System.Drawing.Size(423, 0)
		'
		'BarDockControl19
		'
		Me.BarDockControl19.CausesValidation = False
		Me.BarDockControl19.Dock = System.Windows.Forms.DockStyle.Left
		Me.BarDockControl19.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl19.Manager = Nothing
		Me.BarDockControl19.Size = New System.Drawing.Size(0, 522)
		'
		'BarDockControl20
		'
		Me.BarDockControl20.CausesValidation = False
		Me.BarDockControl20.Dock = System.Windows.Forms.DockStyle.Right
		Me.BarDockControl20.Location = New System.Drawing.Point(423, 0)
		Me.BarDockControl20.Manager = Nothing
		Me.BarDockControl20.Size = New System.Drawing.Size(0, 522)
		'
		'BarDockControl21
		'
		Me.BarDockControl21.CausesValidation = False
		Me.BarDockControl21.Dock = System.Windows.Forms.DockStyle.Top
		Me.BarDockControl21.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl21.Manager = Nothing
		Me.BarDockControl21.Size = New System.Drawing.Size(423, 0)
		'
		'BarDockControl22
		'
		Me.BarDockControl22.CausesValidation = False
		Me.BarDockControl22.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.BarDockControl22.Location = New System.Drawing.Point(0, 3)
		Me.BarDockControl22.Manager = Nothing
		Me.BarDockControl22.Size = New System.Drawing.Size(423, 29)
		'
		'BarDockControl23
		'
		Me.BarDockControl23.CausesValidation = False
		Me.BarDockControl23.Dock = System.Windows.Forms.DockStyle.Left
		Me.BarDockControl23.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl23.Manager = Nothing
		Me.BarDockControl23.Size = New System.Drawing.Size(0, 522)
		'
		'BarDockControl24
		'
		Me.BarDockControl24.CausesValidation = False
		Me.BarDockControl24.Dock = System.Windows.Forms.DockStyle.Right
		Me.BarDockControl24.Location = New System.Drawing.Point(423, 0)
		Me.BarDockControl24.Manager = Nothing
		Me.BarDockControl24.Size = New System.Drawing.Size(0, 522)
		'
		'frmDepositItems
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(423, 522)
		Me.Controls.Add(Me.StandaloneBarDockControl1)
		Me.Controls.Add(Me.dgMain)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.barDockControlLeft)
		Me.Controls.Add(Me.barDockControlRight)
		Me.Controls.Add(Me.barDockControlTop)
		Me.Controls.Add(Me.BarDockControl3)
		Me.Controls.Add(Me.BarDockControl4)
		Me.Controls.Add(Me.BarDockControl1)
		Me.Controls.Add(Me.BarDockControl11)
		Me.Controls.Add(Me.BarDockControl12)
		Me.Controls.Add(Me.BarDockControl9)
		Me.Controls.Add(Me.BarDockControl15)
		Me.Controls.Add(Me.BarDockControl16)
		Me.Controls.Add(Me.BarDockControl13)
		Me.Controls.Add(Me.BarDockControl19)
		Me.Controls.Add(Me.BarDockControl20)
		Me.Controls.Add(Me.BarDockControl17)
		Me.Controls.Add(Me.BarDockControl23)
		Me.Controls.Add(Me.BarDockControl24)
		Me.Controls.Add(Me.BarDockControl21)
		Me.Controls.Add(Me.BarDockControl7)
		Me.Controls.Add(Me.BarDockControl8)
		Me.Controls.Add(Me.BarDockControl6)
		Me.Controls.Add(Me.BarDockControl5)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MinimumSize = New System.Drawing.Size(439, 411)
		Me.Name = "frmDepositItems"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Deposit Items"
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Private WithEvents Panel1 As System.Windows.Forms.Panel
	Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents dgMain As ControlsLib.DJDataGridView
	Private WithEvents Label5 As DevExpress.XtraEditors.LabelControl
	Private WithEvents Label4 As DevExpress.XtraEditors.LabelControl
	Private WithEvents Label3 As DevExpress.XtraEditors.LabelControl
	Private WithEvents Label2 As DevExpress.XtraEditors.LabelControl
	Private WithEvents Label1 As DevExpress.XtraEditors.LabelControl
	Private WithEvents lblStatus As DevExpress.XtraEditors.LabelControl
	Private WithEvents lblAccount As DevExpress.XtraEditors.LabelControl
	Private WithEvents lblClient As DevExpress.XtraEditors.LabelControl
	Private WithEvents lblDepositDate As DevExpress.XtraEditors.LabelControl
	Private WithEvents lblOpenDate As DevExpress.XtraEditors.LabelControl
	Private WithEvents lblTotal As DevExpress.XtraEditors.LabelControl
	Private WithEvents Label7 As DevExpress.XtraEditors.LabelControl
	Private WithEvents btnClose As ControlsLib.DJButton
	Private WithEvents colFrom As System.Windows.Forms.DataGridViewTextBoxColumn
	Private WithEvents colCheckNumber As System.Windows.Forms.DataGridViewTextBoxColumn
	Private WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
	Private WithEvents ImageList1 As System.Windows.Forms.ImageList
	Private WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Private WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Private WithEvents imgL As System.Windows.Forms.ImageList
	Private WithEvents pd1 As System.Windows.Forms.PrintDialog
	Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
	Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
	Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
	Friend WithEvents bbiAdd As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents bbiRemove As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarDockControl5 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl6 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl7 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl8 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents bbiAddItem As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents bbiMove As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents bbiDeposit As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents bbiView As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents bbiReopen As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarDockControl10 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl11 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl12 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl9 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl14 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl15 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl16 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl13 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl18 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents bbiDepositSlip As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarDockControl19 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl20 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl17 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl22 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl23 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl24 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl21 As DevExpress.XtraBars.BarDockControl
End Class
