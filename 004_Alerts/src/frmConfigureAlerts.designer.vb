<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigureAlerts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigureAlerts))
        Me.dgAlerts = New ControlsLib.DJDataGridView()
        Me.colAlertType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDisplayName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAlertText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmConfig = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmConfigAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmConfigEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmConfigDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.dgStaticAlerts = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tsMainContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.btnTest = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsbAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dgAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmConfig.SuspendLayout()
        CType(Me.dgStaticAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgAlerts
        '
        Me.dgAlerts.AllowGridPopupMenu = True
        Me.dgAlerts.AllowUserToAddRows = False
        Me.dgAlerts.AllowUserToDeleteRows = False
        Me.dgAlerts.AllowUserToEditRows = False
        Me.dgAlerts.AllowUserToOrderColumns = False
        Me.dgAlerts.AllowUserToResizeColumns = False
        Me.dgAlerts.AllowUserToResizeRows = False
        Me.dgAlerts.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgAlerts.AutoSelectFirstRow = True
        Me.dgAlerts.AutoSizeColumnsMode = Nothing
        Me.dgAlerts.BackGroundColor = System.Drawing.Color.Empty
        Me.dgAlerts.CellBorderStyle = Nothing
        Me.dgAlerts.Cells = Nothing
        Me.dgAlerts.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgAlerts.ColumnHeadersHeightSizeMode = 0
        Me.dgAlerts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAlertType, Me.colDisplayName, Me.colTime, Me.colAlertText})
        Me.dgAlerts.ContextMenuStrip = Me.cmConfig
        Me.dgAlerts.CurrentCell = Nothing
        Me.dgAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgAlerts.CustomDraw = False
        Me.dgAlerts.CustomSort = False
        Me.dgAlerts.Location = New System.Drawing.Point(6, 16)
        Me.dgAlerts.MultiSelect = False
        Me.dgAlerts.Name = "dgAlerts"
        Me.dgAlerts.ReadOnly = False
        Me.dgAlerts.RowHeadersVisible = False
        Me.dgAlerts.RowHeadersWidthSizeMode = 0
        Me.dgAlerts.Rows = CType(resources.GetObject("dgAlerts.Rows"), System.Collections.ArrayList)
        Me.dgAlerts.RowsDefaultCellStyle = Nothing
        Me.dgAlerts.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgAlerts.SelectionMode = True
        Me.dgAlerts.ShowEditingIcon = False
        Me.dgAlerts.Size = New System.Drawing.Size(806, 254)
        Me.dgAlerts.TabIndex = 2
        '
        'colAlertType
        '
        Me.colAlertType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAlertType.HeaderText = "Alert Type"
        Me.colAlertType.Name = "colAlertType"
        Me.colAlertType.ReadOnly = True
        '
        'colDisplayName
        '
        Me.colDisplayName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDisplayName.HeaderText = "Display Name"
        Me.colDisplayName.Name = "colDisplayName"
        Me.colDisplayName.ReadOnly = True
        '
        'colTime
        '
        Me.colTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colTime.HeaderText = "Options"
        Me.colTime.Name = "colTime"
        Me.colTime.ReadOnly = True
        '
        'colAlertText
        '
        Me.colAlertText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colAlertText.HeaderText = ""
        Me.colAlertText.Name = "colAlertText"
        Me.colAlertText.ReadOnly = True
        '
        'cmConfig
        '
        Me.cmConfig.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmConfigAdd, Me.cmConfigEdit, Me.cmConfigDelete})
        Me.cmConfig.Name = "cmConfig"
        Me.cmConfig.Size = New System.Drawing.Size(108, 70)
        '
        'cmConfigAdd
        '
        Me.cmConfigAdd.Name = "cmConfigAdd"
        Me.cmConfigAdd.Size = New System.Drawing.Size(107, 22)
        Me.cmConfigAdd.Text = "Add"
        '
        'cmConfigEdit
        '
        Me.cmConfigEdit.Name = "cmConfigEdit"
        Me.cmConfigEdit.Size = New System.Drawing.Size(107, 22)
        Me.cmConfigEdit.Text = "Edit"
        '
        'cmConfigDelete
        '
        Me.cmConfigDelete.Name = "cmConfigDelete"
        Me.cmConfigDelete.Size = New System.Drawing.Size(107, 22)
        Me.cmConfigDelete.Text = "Delete"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ClosePreviewHS.bmp")
        '
        'dgStaticAlerts
        '
        Me.dgStaticAlerts.AllowGridPopupMenu = True
        Me.dgStaticAlerts.AllowUserToAddRows = False
        Me.dgStaticAlerts.AllowUserToDeleteRows = False
        Me.dgStaticAlerts.AllowUserToEditRows = True
        Me.dgStaticAlerts.AllowUserToOrderColumns = False
        Me.dgStaticAlerts.AllowUserToResizeColumns = False
        Me.dgStaticAlerts.AllowUserToResizeRows = False
        Me.dgStaticAlerts.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgStaticAlerts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgStaticAlerts.AutoSelectFirstRow = True
        Me.dgStaticAlerts.AutoSizeColumnsMode = Nothing
        Me.dgStaticAlerts.BackGroundColor = System.Drawing.Color.Empty
        Me.dgStaticAlerts.CellBorderStyle = Nothing
        Me.dgStaticAlerts.Cells = Nothing
        Me.dgStaticAlerts.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgStaticAlerts.ColumnHeadersHeightSizeMode = 0
        Me.dgStaticAlerts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn1})
        Me.dgStaticAlerts.CurrentCell = Nothing
        Me.dgStaticAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgStaticAlerts.CustomDraw = False
        Me.dgStaticAlerts.CustomSort = False
        Me.dgStaticAlerts.Location = New System.Drawing.Point(6, 24)
        Me.dgStaticAlerts.MultiSelect = False
        Me.dgStaticAlerts.Name = "dgStaticAlerts"
        Me.dgStaticAlerts.ReadOnly = False
        Me.dgStaticAlerts.RowHeadersVisible = False
        Me.dgStaticAlerts.RowHeadersWidthSizeMode = 0
        Me.dgStaticAlerts.Rows = CType(resources.GetObject("dgStaticAlerts.Rows"), System.Collections.ArrayList)
        Me.dgStaticAlerts.RowsDefaultCellStyle = Nothing
        Me.dgStaticAlerts.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgStaticAlerts.SelectionMode = True
        Me.dgStaticAlerts.ShowEditingIcon = False
        Me.dgStaticAlerts.Size = New System.Drawing.Size(806, 174)
        Me.dgStaticAlerts.TabIndex = 26
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.HeaderText = "Selected"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 24
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewTextBoxColumn2.Width = 24
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = "Alert Type"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "System Alerts"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Configurable Alerts"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgStaticAlerts)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.tsMainContainer)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgAlerts)
        Me.SplitContainer1.Size = New System.Drawing.Size(818, 503)
        Me.SplitContainer1.SplitterDistance = 201
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 29
        '
        'tsMainContainer
        '
        Me.tsMainContainer.CausesValidation = False
        Me.tsMainContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsMainContainer.Location = New System.Drawing.Point(0, 270)
        Me.tsMainContainer.Name = "tsMainContainer"
        Me.tsMainContainer.Size = New System.Drawing.Size(818, 31)
        Me.tsMainContainer.Text = "StandaloneBarDockControl1"
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTest.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.ImageKey = ""
        Me.btnTest.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnTest.Location = New System.Drawing.Point(12, 515)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 23)
        Me.btnTest.TabIndex = 30
        Me.btnTest.Text = "Test"
        Me.btnTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnTest.UseVisualStyleBackColor = False
        Me.btnTest.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 1
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(731, 512)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 25
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMain})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsMainContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbAdd, Me.tsbEdit, Me.tsbDelete})
        Me.barMain.MaxItemId = 3
        '
        'tsMain
        '
        Me.tsMain.BarName = "Configure Alerts"
        Me.tsMain.DockCol = 0
        Me.tsMain.DockRow = 0
        Me.tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbAdd), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete)})
        Me.tsMain.OptionsBar.AllowQuickCustomization = False
        Me.tsMain.OptionsBar.DisableClose = True
        Me.tsMain.OptionsBar.DisableCustomization = True
        Me.tsMain.OptionsBar.DrawDragBorder = False
        Me.tsMain.OptionsBar.UseWholeRow = True
        Me.tsMain.StandaloneBarDockControl = Me.tsMainContainer
        Me.tsMain.Text = "Custom 2"
        '
        'tsbAdd
        '
        Me.tsbAdd.Caption = "Add Alert"
        Me.tsbAdd.Id = 0
        Me.tsbAdd.ImageUri.Uri = "AddItem"
        Me.tsbAdd.Name = "tsbAdd"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Alert"
        Me.tsbEdit.Id = 1
        Me.tsbEdit.ImageUri.Uri = "Edit"
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Alert"
        Me.tsbDelete.Id = 2
        Me.tsbDelete.ImageUri.Uri = "Delete"
        Me.tsbDelete.Name = "tsbDelete"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(817, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 545)
        Me.barDockControlBottom.Size = New System.Drawing.Size(817, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 545)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(817, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 545)
        '
        'frmConfigureAlerts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(817, 545)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigureAlerts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Configure Alerts"
        CType(Me.dgAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmConfig.ResumeLayout(False)
        CType(Me.dgStaticAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgAlerts As ControlsLib.DJDataGridView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents dgStaticAlerts As ControlsLib.DJDataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnTest As ControlsLib.DJButton
    Friend WithEvents cmConfig As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmConfigAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmConfigEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmConfigDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colAlertType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisplayName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAlertText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsMainContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsMain As DevExpress.XtraBars.Bar
    Friend WithEvents tsbAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
End Class
