<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACHDefinitions
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmACHDefinitions))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.dgMain = New ControlsLib.DJDataGridView()
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.LastModifiedBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
		Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
		Me.tsbNew = New System.Windows.Forms.ToolStripButton()
		Me.ToolStrip1 = New ControlsLib.DJToolStrip()
		Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
		Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
		Me.tsbView = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
		CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ToolStrip1.SuspendLayout()
		Me.SuspendLayout()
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
		Me.dgMain.AutoSelectFirstRow = True
		Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
		Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
		Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
		Me.dgMain.Cells = Nothing
		Me.dgMain.ColumnHeadersDefaultCellStyle = Nothing
		Me.dgMain.ColumnHeadersHeightSizeMode = 0
		Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.Column4, Me.Column2, Me.LastModifiedBy})
		Me.dgMain.CurrentCell = Nothing
		Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
		Me.dgMain.CustomDraw = False
		Me.dgMain.CustomSort = False
		Me.dgMain.DisableColumnChanging = False
		Me.dgMain.DisableReorder = False
		Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.dgMain.ExtraViewSettingsString = ""
		Me.dgMain.Location = New System.Drawing.Point(0, 0)
		Me.dgMain.MultiSelect = False
		Me.dgMain.Name = "dgMain"
		Me.dgMain.ReadOnly = True
		Me.dgMain.RowHeadersVisible = False
		Me.dgMain.RowHeadersWidthSizeMode = 0
		Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"), System.Collections.ArrayList)
		Me.dgMain.RowsDefaultCellStyle = Nothing
		Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
		Me.dgMain.SelectionMode = True
		Me.dgMain.ShowEditingIcon = False
		Me.dgMain.Size = New System.Drawing.Size(386, 203)
		Me.dgMain.TabIndex = 5
		Me.dgMain.ViewSettingsFolderName = "Caliber"
		'
		'Column1
		'
		Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
		Me.Column1.HeaderText = "Name"
		Me.Column1.Name = "Column1"
		Me.Column1.ReadOnly = True
		'
		'Column3
		'
		Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle2.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me.Column3.DefaultCellStyle = DataGridViewCellStyle2
		Me.Column3.HeaderText = "Active"
		Me.Column3.Name = "Column3"
		Me.Column3.ReadOnly = True
		Me.Column3.Width = 50
		'
		'Column4
		'
		Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.Column4.HeaderText = "Payment Plans"
		Me.Column4.Name = "Column4"
		Me.Column4.ReadOnly = True
		'
		'Column2
		'
		Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
		Me.Column2.HeaderText = ""
		Me.Column2.Name = "Column2"
		Me.Column2.ReadOnly = True
		'
		'LastModifiedBy
		'
		Me.LastModifiedBy.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		Me.LastModifiedBy.DefaultCellStyle = DataGridViewCellStyle3
		Me.LastModifiedBy.HeaderText = "Last Modified By"
		Me.LastModifiedBy.Name = "LastModifiedBy"
		Me.LastModifiedBy.ReadOnly = True
		Me.LastModifiedBy.Width = 50
		'
		'tsbDelete
		'
		Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbDelete.Enabled = False
		Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
		Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbDelete.Name = "tsbDelete"
		Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
		Me.tsbDelete.Text = "Delete ACH Definition"
		'
		'tsbEdit
		'
		Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbEdit.Enabled = False
		Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
		Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Black
		Me.tsbEdit.Name = "tsbEdit"
		Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
		Me.tsbEdit.Text = "Edit ACH Definition"
		'
		'tsbNew
		'
		Me.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbNew.Image = CType(resources.GetObject("tsbNew.Image"), System.Drawing.Image)
		Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Black
		Me.tsbNew.Name = "tsbNew"
		Me.tsbNew.Size = New System.Drawing.Size(23, 22)
		Me.tsbNew.Text = "Add New ACH Definition"
		'
		'ToolStrip1
		'
		Me.ToolStrip1.Controls.Add(Me.barDockControlBottom)
		Me.ToolStrip1.Controls.Add(Me.BarDockControl2)
		Me.ToolStrip1.Cursor = System.Windows.Forms.Cursors.Default
		Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.ToolStrip1.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		Me.ToolStrip1.ImageList.ImageSize = New System.Drawing.Size(16, 16)
		Me.ToolStrip1.Items.Add(Me.tsbPrint)
		Me.ToolStrip1.Items.Add(Me.tsbView)
		Me.ToolStrip1.Items.Add(Me.ToolStripSeparator1)
		Me.ToolStrip1.Items.Add(Me.tsbNew)
		Me.ToolStrip1.Items.Add(Me.tsbEdit)
		Me.ToolStrip1.Items.Add(Me.tsbDelete)
		Me.ToolStrip1.Location = New System.Drawing.Point(0, 203)
		Me.ToolStrip1.MinimumSize = New System.Drawing.Size(0, 32)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Size = New System.Drawing.Size(386, 32)
		Me.ToolStrip1.TabIndex = 6
		'
		'barDockControlBottom
		'
		Me.barDockControlBottom.CausesValidation = False
		Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
		Me.barDockControlBottom.Manager = Nothing
		Me.barDockControlBottom.Size = New System.Drawing.Size(386, 0)
		'
		'tsbPrint
		'
		Me.tsbPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
		Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
		Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Black
		Me.tsbPrint.Name = "tsbPrint"
		Me.tsbPrint.Size = New System.Drawing.Size(23, 22)
		Me.tsbPrint.Text = "Print"
		'
		'tsbView
		'
		Me.tsbView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbView.Enabled = False
		Me.tsbView.Image = CType(resources.GetObject("tsbView.Image"), System.Drawing.Image)
		Me.tsbView.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbView.Name = "tsbView"
		Me.tsbView.Size = New System.Drawing.Size(23, 22)
		Me.tsbView.Text = "View ACH Definition (read-only)"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
		'
		'barDockControlTop
		'
		Me.barDockControlTop.CausesValidation = False
		Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
		Me.barDockControlTop.Manager = Nothing
		Me.barDockControlTop.Size = New System.Drawing.Size(386, 0)
		'
		'barDockControlLeft
		'
		Me.barDockControlLeft.CausesValidation = False
		Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
		Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
		Me.barDockControlLeft.Manager = Nothing
		Me.barDockControlLeft.Size = New System.Drawing.Size(0, 235)
		'
		'barDockControlRight
		'
		Me.barDockControlRight.CausesValidation = False
		Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
		Me.barDockControlRight.Location = New System.Drawing.Point(386, 0)
		Me.barDockControlRight.Manager = Nothing
		Me.barDockControlRight.Size = New System.Drawing.Size(0, 235)
		'
		'BarDockControl1
		'
		Me.BarDockControl1.CausesValidation = False
		Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
		Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl1.Size = New System.Drawing.Size(386, 0)
		'
		'BarDockControl2
		'
		Me.BarDockControl2.CausesValidation = False
		Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.BarDockControl2.Location = New System.Drawing.Point(0, 1)
		Me.BarDockControl2.Size = New System.Drawing.Size(386, 31)
		'
		'BarDockControl3
		'
		Me.BarDockControl3.CausesValidation = False
		Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
		Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl3.Size = New System.Drawing.Size(0, 235)
		'
		'BarDockControl4
		'
		Me.BarDockControl4.CausesValidation = False
		Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
		Me.BarDockControl4.Location = New System.Drawing.Point(386, 0)
		Me.BarDockControl4.Size = New System.Drawing.Size(0, 235)
		'
		'frmACHDefinitions
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.Controls.Add(Me.dgMain)
		Me.Controls.Add(Me.ToolStrip1)
		Me.Controls.Add(Me.barDockControlLeft)
		Me.Controls.Add(Me.barDockControlRight)
		Me.Controls.Add(Me.barDockControlTop)
		Me.Controls.Add(Me.BarDockControl3)
		Me.Controls.Add(Me.BarDockControl4)
		Me.Controls.Add(Me.BarDockControl1)
		Me.Name = "frmACHDefinitions"
		Me.Size = New System.Drawing.Size(386, 235)
		CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As ControlsLib.DJToolStrip
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbView As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LastModifiedBy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl

End Class
