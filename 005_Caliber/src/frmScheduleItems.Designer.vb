<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScheduleItems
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScheduleItems))
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tsMain = New ControlsLib.DJToolStrip
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl12 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl16 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl20 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl24 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl28 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl32 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl36 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl40 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl44 = New DevExpress.XtraBars.BarDockControl
        Me.tsbNew = New System.Windows.Forms.ToolStripButton
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbResetTask = New System.Windows.Forms.ToolStripButton
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.btnCancel = New ControlsLib.DJButton
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl
        Me.dgMain = New ControlsLib.DJDataGridView
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colTaskType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFrequency = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colLastRun = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl9 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl10 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl11 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl13 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl14 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl15 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl17 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl18 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl19 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl21 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl22 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl23 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl25 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl26 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl27 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl29 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl30 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl31 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl33 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl34 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl35 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl37 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl38 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl39 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl41 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl42 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl43 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl45 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl46 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl47 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl48 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl49 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl50 = New DevExpress.XtraBars.BarDockControl()
        Me.tsMain.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.Controls.Add(Me.barDockControlBottom)
        Me.tsMain.Controls.Add(Me.BarDockControl2)
        Me.tsMain.Controls.Add(Me.BarDockControl6)
        Me.tsMain.Controls.Add(Me.BarDockControl1)
        Me.tsMain.Controls.Add(Me.BarDockControl4)
        Me.tsMain.Controls.Add(Me.BarDockControl12)
        Me.tsMain.Controls.Add(Me.BarDockControl16)
        Me.tsMain.Controls.Add(Me.BarDockControl20)
        Me.tsMain.Controls.Add(Me.BarDockControl24)
        Me.tsMain.Controls.Add(Me.BarDockControl28)
        Me.tsMain.Controls.Add(Me.BarDockControl32)
        Me.tsMain.Controls.Add(Me.BarDockControl36)
        Me.tsMain.Controls.Add(Me.BarDockControl40)
        Me.tsMain.Controls.Add(Me.BarDockControl44)
        Me.tsMain.Controls.Add(Me.BarDockControl48)
        Me.tsMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsMain.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        '
        '
        '
        Me.tsMain.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.tsMain.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.tsMain.Items.Add(Me.tsbNew)
        Me.tsMain.Items.Add(Me.tsbEdit)
        Me.tsMain.Items.Add(Me.tsbDelete)
        Me.tsMain.Items.Add(Me.ToolStripSeparator1)
        Me.tsMain.Items.Add(Me.tsbResetTask)
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.MinimumSize = New System.Drawing.Size(0, 32)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(696, 32)
        Me.tsMain.TabIndex = 57
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl2.Manager = Nothing
        Me.BarDockControl2.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl6.Manager = Nothing
        Me.BarDockControl6.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl1.Manager = Nothing
        Me.BarDockControl1.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl4.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl4.Manager = Nothing
        Me.BarDockControl4.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl12
        '
        Me.BarDockControl12.CausesValidation = False
        Me.BarDockControl12.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl12.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl12.Manager = Nothing
        Me.BarDockControl12.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl16
        '
        Me.BarDockControl16.CausesValidation = False
        Me.BarDockControl16.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl16.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl16.Manager = Nothing
        Me.BarDockControl16.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl20
        '
        Me.BarDockControl20.CausesValidation = False
        Me.BarDockControl20.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl20.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl20.Manager = Nothing
        Me.BarDockControl20.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl24
        '
        Me.BarDockControl24.CausesValidation = False
        Me.BarDockControl24.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl24.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl24.Manager = Nothing
        Me.BarDockControl24.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl28
        '
        Me.BarDockControl28.CausesValidation = False
        Me.BarDockControl28.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl28.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl28.Manager = Nothing
        Me.BarDockControl28.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl32
        '
        Me.BarDockControl32.CausesValidation = False
        Me.BarDockControl32.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl32.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl32.Manager = Nothing
        Me.BarDockControl32.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl36
        '
        Me.BarDockControl36.CausesValidation = False
        Me.BarDockControl36.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl36.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl36.Manager = Nothing
        Me.BarDockControl36.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl40
        '
        Me.BarDockControl40.CausesValidation = False
        Me.BarDockControl40.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl40.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl40.Manager = Nothing
        Me.BarDockControl40.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl44
        '
        Me.BarDockControl44.CausesValidation = False
        Me.BarDockControl44.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl44.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl44.Manager = Nothing
        Me.BarDockControl44.Size = New System.Drawing.Size(696, 0)
        '
        'tsbNew
        '
        Me.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNew.Image = CType(resources.GetObject("tsbNew.Image"), System.Drawing.Image)
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbNew.Text = "Add New Schedule Item"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbEdit.Text = "Edit Schedule Item"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Delete Schedule Item"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbResetTask
        '
        Me.tsbResetTask.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbResetTask.Image = CType(resources.GetObject("tsbResetTask.Image"), System.Drawing.Image)
        Me.tsbResetTask.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbResetTask.Name = "tsbResetTask"
        Me.tsbResetTask.Size = New System.Drawing.Size(23, 22)
        Me.tsbResetTask.Text = "Reset Last Run Date of Task"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 0
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.Location = New System.Drawing.Point(615, 490)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = "Close"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Task Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 87
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Task Type"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 83
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Frequency"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 82
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn4.HeaderText = "Last Completed"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.HeaderText = ""
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl5.Manager = Nothing
        Me.BarDockControl5.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl7.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl7.Manager = Nothing
        Me.BarDockControl7.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl8.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl8.Manager = Nothing
        Me.BarDockControl8.Size = New System.Drawing.Size(0, 522)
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
        Me.dgMain.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.AutoSelectFirstRow = True
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        Me.dgMain.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colTaskType, Me.colFrequency, Me.colLastRun, Me.colFill})
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = False
        Me.dgMain.DisableReorder = False
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(0, 32)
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
        Me.dgMain.Size = New System.Drawing.Size(693, 452)
        Me.dgMain.TabIndex = 23
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'colName
        '
        Me.colName.HeaderText = "Task Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Width = 84
        '
        'colTaskType
        '
        Me.colTaskType.HeaderText = "Task Type"
        Me.colTaskType.Name = "colTaskType"
        Me.colTaskType.ReadOnly = True
        Me.colTaskType.Width = 81
        '
        'colFrequency
        '
        Me.colFrequency.HeaderText = "Frequency"
        Me.colFrequency.Name = "colFrequency"
        Me.colFrequency.ReadOnly = True
        Me.colFrequency.Width = 83
        '
        'colLastRun
        '
        Me.colLastRun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colLastRun.DefaultCellStyle = DataGridViewCellStyle15
        Me.colLastRun.HeaderText = "Last Completed"
        Me.colLastRun.Name = "colLastRun"
        Me.colLastRun.ReadOnly = True
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Nothing
        Me.barDockControlTop.Size = New System.Drawing.Size(696, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(696, 0)
        Me.barDockControlRight.Manager = Nothing
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Manager = Nothing
        Me.BarDockControl3.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl9
        '
        Me.BarDockControl9.CausesValidation = False
        Me.BarDockControl9.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl9.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl9.Manager = Nothing
        Me.BarDockControl9.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl10
        '
        Me.BarDockControl10.CausesValidation = False
        Me.BarDockControl10.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl10.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl10.Manager = Nothing
        Me.BarDockControl10.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl11
        '
        Me.BarDockControl11.CausesValidation = False
        Me.BarDockControl11.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl11.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl11.Manager = Nothing
        Me.BarDockControl11.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl13
        '
        Me.BarDockControl13.CausesValidation = False
        Me.BarDockControl13.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl13.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl13.Manager = Nothing
        Me.BarDockControl13.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl14
        '
        Me.BarDockControl14.CausesValidation = False
        Me.BarDockControl14.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl14.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl14.Manager = Nothing
        Me.BarDockControl14.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl15
        '
        Me.BarDockControl15.CausesValidation = False
        Me.BarDockControl15.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl15.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl15.Manager = Nothing
        Me.BarDockControl15.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl17
        '
        Me.BarDockControl17.CausesValidation = False
        Me.BarDockControl17.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl17.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl17.Manager = Nothing
        Me.BarDockControl17.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl18
        '
        Me.BarDockControl18.CausesValidation = False
        Me.BarDockControl18.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl18.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl18.Manager = Nothing
        Me.BarDockControl18.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl19
        '
        Me.BarDockControl19.CausesValidation = False
        Me.BarDockControl19.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl19.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl19.Manager = Nothing
        Me.BarDockControl19.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl21
        '
        Me.BarDockControl21.CausesValidation = False
        Me.BarDockControl21.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl21.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl21.Manager = Nothing
        Me.BarDockControl21.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl22
        '
        Me.BarDockControl22.CausesValidation = False
        Me.BarDockControl22.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl22.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl22.Manager = Nothing
        Me.BarDockControl22.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl23
        '
        Me.BarDockControl23.CausesValidation = False
        Me.BarDockControl23.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl23.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl23.Manager = Nothing
        Me.BarDockControl23.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl25
        '
        Me.BarDockControl25.CausesValidation = False
        Me.BarDockControl25.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl25.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl25.Manager = Nothing
        Me.BarDockControl25.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl26
        '
        Me.BarDockControl26.CausesValidation = False
        Me.BarDockControl26.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl26.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl26.Manager = Nothing
        Me.BarDockControl26.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl27
        '
        Me.BarDockControl27.CausesValidation = False
        Me.BarDockControl27.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl27.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl27.Manager = Nothing
        Me.BarDockControl27.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl29
        '
        Me.BarDockControl29.CausesValidation = False
        Me.BarDockControl29.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl29.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl29.Manager = Nothing
        Me.BarDockControl29.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl30
        '
        Me.BarDockControl30.CausesValidation = False
        Me.BarDockControl30.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl30.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl30.Manager = Nothing
        Me.BarDockControl30.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl31
        '
        Me.BarDockControl31.CausesValidation = False
        Me.BarDockControl31.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl31.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl31.Manager = Nothing
        Me.BarDockControl31.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl33
        '
        Me.BarDockControl33.CausesValidation = False
        Me.BarDockControl33.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl33.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl33.Manager = Nothing
        Me.BarDockControl33.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl34
        '
        Me.BarDockControl34.CausesValidation = False
        Me.BarDockControl34.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl34.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl34.Manager = Nothing
        Me.BarDockControl34.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl35
        '
        Me.BarDockControl35.CausesValidation = False
        Me.BarDockControl35.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl35.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl35.Manager = Nothing
        Me.BarDockControl35.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl37
        '
        Me.BarDockControl37.CausesValidation = False
        Me.BarDockControl37.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl37.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl37.Manager = Nothing
        Me.BarDockControl37.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl38
        '
        Me.BarDockControl38.CausesValidation = False
        Me.BarDockControl38.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl38.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl38.Manager = Nothing
        Me.BarDockControl38.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl39
        '
        Me.BarDockControl39.CausesValidation = False
        Me.BarDockControl39.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl39.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl39.Manager = Nothing
        Me.BarDockControl39.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl41
        '
        Me.BarDockControl41.CausesValidation = False
        Me.BarDockControl41.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl41.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl41.Manager = Nothing
        Me.BarDockControl41.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl42
        '
        Me.BarDockControl42.CausesValidation = False
        Me.BarDockControl42.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl42.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl42.Manager = Nothing
        Me.BarDockControl42.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl43
        '
        Me.BarDockControl43.CausesValidation = False
        Me.BarDockControl43.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl43.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl43.Manager = Nothing
        Me.BarDockControl43.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl45
        '
        Me.BarDockControl45.CausesValidation = False
        Me.BarDockControl45.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl45.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl45.Manager = Nothing
        Me.BarDockControl45.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl46
        '
        Me.BarDockControl46.CausesValidation = False
        Me.BarDockControl46.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl46.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl46.Manager = Nothing
        Me.BarDockControl46.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl47
        '
        Me.BarDockControl47.CausesValidation = False
        Me.BarDockControl47.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl47.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl47.Size = New System.Drawing.Size(696, 0)
        '
        'BarDockControl48
        '
        Me.BarDockControl48.CausesValidation = False
        Me.BarDockControl48.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl48.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl48.Size = New System.Drawing.Size(696, 31)
        '
        'BarDockControl49
        '
        Me.BarDockControl49.CausesValidation = False
        Me.BarDockControl49.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl49.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl49.Size = New System.Drawing.Size(0, 522)
        '
        'BarDockControl50
        '
        Me.BarDockControl50.CausesValidation = False
        Me.BarDockControl50.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl50.Location = New System.Drawing.Point(696, 0)
        Me.BarDockControl50.Size = New System.Drawing.Size(0, 522)
        '
        'frmScheduleItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 522)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.BarDockControl7)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Controls.Add(Me.BarDockControl5)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.BarDockControl9)
        Me.Controls.Add(Me.BarDockControl10)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl13)
        Me.Controls.Add(Me.BarDockControl14)
        Me.Controls.Add(Me.BarDockControl11)
        Me.Controls.Add(Me.BarDockControl17)
        Me.Controls.Add(Me.BarDockControl18)
        Me.Controls.Add(Me.BarDockControl15)
        Me.Controls.Add(Me.BarDockControl21)
        Me.Controls.Add(Me.BarDockControl22)
        Me.Controls.Add(Me.BarDockControl19)
        Me.Controls.Add(Me.BarDockControl25)
        Me.Controls.Add(Me.BarDockControl26)
        Me.Controls.Add(Me.BarDockControl23)
        Me.Controls.Add(Me.BarDockControl29)
        Me.Controls.Add(Me.BarDockControl30)
        Me.Controls.Add(Me.BarDockControl27)
        Me.Controls.Add(Me.BarDockControl33)
        Me.Controls.Add(Me.BarDockControl34)
        Me.Controls.Add(Me.BarDockControl31)
        Me.Controls.Add(Me.BarDockControl37)
        Me.Controls.Add(Me.BarDockControl38)
        Me.Controls.Add(Me.BarDockControl35)
        Me.Controls.Add(Me.BarDockControl41)
        Me.Controls.Add(Me.BarDockControl42)
        Me.Controls.Add(Me.BarDockControl39)
        Me.Controls.Add(Me.BarDockControl45)
        Me.Controls.Add(Me.BarDockControl46)
        Me.Controls.Add(Me.BarDockControl43)
        Me.Controls.Add(Me.BarDockControl49)
        Me.Controls.Add(Me.BarDockControl50)
        Me.Controls.Add(Me.BarDockControl47)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(404, 318)
        Me.Name = "frmScheduleItems"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Schedule Task Items"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As ControlsLib.DJToolStrip
    Friend WithEvents tsbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbResetTask As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl6 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl5 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl7 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl8 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTaskType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFrequency As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastRun As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl9 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl10 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl12 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl11 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl13 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl14 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl16 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl15 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl17 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl18 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl20 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl19 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl21 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl22 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl24 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl23 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl25 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl26 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl28 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl27 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl29 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl30 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl32 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl31 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl33 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl34 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl36 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl35 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl37 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl38 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl40 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl39 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl41 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl42 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl44 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl43 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl45 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl46 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl48 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl47 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl49 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl50 As DevExpress.XtraBars.BarDockControl
End Class
