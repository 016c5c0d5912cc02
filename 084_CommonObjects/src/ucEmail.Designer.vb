<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucEmail
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucEmail))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsbAddEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.colEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmMainAddEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmMainEditEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmMainDeleteEmail = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMain})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbAddEmail, Me.tsbEditEmail, Me.tsbDeleteEmail})
        Me.BarManager1.MaxItemId = 3
        '
        'tsMain
        '
        Me.tsMain.BarName = "Tools"
        Me.tsMain.DockCol = 0
        Me.tsMain.DockRow = 0
        Me.tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbAddEmail), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditEmail), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteEmail)})
        Me.tsMain.OptionsBar.AllowQuickCustomization = False
        Me.tsMain.OptionsBar.DisableCustomization = True
        Me.tsMain.OptionsBar.DrawDragBorder = False
        Me.tsMain.OptionsBar.UseWholeRow = True
        Me.tsMain.Text = "Tools"
        '
        'tsbAddEmail
        '
        Me.tsbAddEmail.Caption = "Add Email"
        Me.tsbAddEmail.Id = 0
        Me.tsbAddEmail.ImageUri.Uri = "AddItem"
        Me.tsbAddEmail.Name = "tsbAddEmail"
        '
        'tsbEditEmail
        '
        Me.tsbEditEmail.Caption = "Edit Email"
        Me.tsbEditEmail.Id = 1
        Me.tsbEditEmail.ImageUri.Uri = "Edit"
        Me.tsbEditEmail.Name = "tsbEditEmail"
        '
        'tsbDeleteEmail
        '
        Me.tsbDeleteEmail.Caption = "Delete Email"
        Me.tsbDeleteEmail.Id = 2
        Me.tsbDeleteEmail.ImageUri.Uri = "Delete"
        Me.tsbDeleteEmail.Name = "tsbDeleteEmail"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(378, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 217)
        Me.barDockControlBottom.Size = New System.Drawing.Size(378, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 186)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(378, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 186)
        '
        'dgMain
        '
        Me.dgMain.AllowGridPopupMenu = True
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = True
        Me.dgMain.AllowUserToEditRows = False
        Me.dgMain.AllowUserToOrderColumns = False
        Me.dgMain.AllowUserToResizeColumns = False
        Me.dgMain.AllowUserToResizeRows = False
        Me.dgMain.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgMain.AutoSelectFirstRow = True
        Me.dgMain.AutoSizeColumnsMode = Nothing
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = Nothing
        Me.dgMain.Cells = Nothing
        Me.dgMain.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgMain.ColumnHeadersHeightSizeMode = CType(0, Byte)
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEmail, Me.colFill})
        Me.dgMain.ContextMenuStrip = Me.cmMain
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.Location = New System.Drawing.Point(0, 31)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = False
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = CType(0, Byte)
        Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"), System.Collections.ArrayList)
        Me.dgMain.RowsDefaultCellStyle = Nothing
        Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgMain.SelectionMode = False
        Me.dgMain.ShowEditingIcon = False
        Me.dgMain.Size = New System.Drawing.Size(378, 186)
        Me.dgMain.TabIndex = 4
        '
        'colEmail
        '
        Me.colEmail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colEmail.HeaderText = "Email"
        Me.colEmail.Name = "colEmail"
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        '
        'cmMain
        '
        Me.cmMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmMainAddEmail, Me.cmMainEditEmail, Me.cmMainDeleteEmail})
        Me.cmMain.Name = "cmMain"
        Me.cmMain.Size = New System.Drawing.Size(153, 92)
        '
        'cmMainAddEmail
        '
        Me.cmMainAddEmail.Name = "cmMainAddEmail"
        Me.cmMainAddEmail.Size = New System.Drawing.Size(152, 22)
        Me.cmMainAddEmail.Text = "Add Email"
        '
        'cmMainEditEmail
        '
        Me.cmMainEditEmail.Name = "cmMainEditEmail"
        Me.cmMainEditEmail.Size = New System.Drawing.Size(152, 22)
        Me.cmMainEditEmail.Text = "Edit Email"
        '
        'cmMainDeleteEmail
        '
        Me.cmMainDeleteEmail.Name = "cmMainDeleteEmail"
        Me.cmMainDeleteEmail.Size = New System.Drawing.Size(152, 22)
        Me.cmMainDeleteEmail.Text = "Delete Email"
        '
        'ucEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "ucEmail"
        Me.Size = New System.Drawing.Size(378, 217)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents tsMain As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsbAddEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents colEmail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmMainAddEmail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmMainEditEmail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmMainDeleteEmail As System.Windows.Forms.ToolStripMenuItem

End Class
