<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccountNotes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccountNotes))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgNotes = New ControlsLib.DJDataGridView()
        Me.colSource = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuthor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiAddNote = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEditNote = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDeleteNOte = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiViewNote = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiFilter = New DevExpress.XtraBars.BarSubItem()
        Me.bbiUnitNotes = New DevExpress.XtraBars.BarCheckItem()
        Me.bbiShowUnitAccountNotes = New DevExpress.XtraBars.BarCheckItem()
        Me.bbiShowViolationNotes = New DevExpress.XtraBars.BarCheckItem()
        Me.bbiShowMaintNotes = New DevExpress.XtraBars.BarCheckItem()
        Me.bbiShowDelNotes = New DevExpress.XtraBars.BarCheckItem()
        Me.bbiShowARcNOtes = New DevExpress.XtraBars.BarCheckItem()
        Me.bbiNotesForClosedItems = New DevExpress.XtraBars.BarCheckItem()
        Me.bbiPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDockControl9 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl10 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl11 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl12 = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgNotes
        '
        Me.dgNotes.AllowGridPopupMenu = True
        Me.dgNotes.AllowUserToAddRows = False
        Me.dgNotes.AllowUserToDeleteRows = False
        Me.dgNotes.AllowUserToEditRows = False
        Me.dgNotes.AllowUserToOrderColumns = False
        Me.dgNotes.AllowUserToResizeColumns = False
        Me.dgNotes.AllowUserToResizeRows = False
        Me.dgNotes.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgNotes.AutoSelectFirstRow = True
        Me.dgNotes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgNotes.BackGroundColor = System.Drawing.Color.Empty
        Me.dgNotes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgNotes.Cells = Nothing
        Me.dgNotes.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgNotes.ColumnHeadersHeightSizeMode = 0
        Me.dgNotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSource, Me.colDate, Me.colNote, Me.colAuthor, Me.colCategory})
        Me.dgNotes.CurrentCell = Nothing
        Me.dgNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgNotes.CustomDraw = False
        Me.dgNotes.CustomSort = False
        Me.dgNotes.DisableColumnChanging = False
        Me.dgNotes.DisableReorder = False
        Me.dgNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgNotes.ExtraViewSettingsString = ""
        Me.dgNotes.Location = New System.Drawing.Point(0, 0)
        Me.dgNotes.MultiSelect = False
        Me.dgNotes.Name = "dgNotes"
        Me.dgNotes.ReadOnly = True
        Me.dgNotes.RowHeadersVisible = False
        Me.dgNotes.RowHeadersWidthSizeMode = 0
        Me.dgNotes.Rows = CType(resources.GetObject("dgNotes.Rows"), System.Collections.ArrayList)
        Me.dgNotes.RowsDefaultCellStyle = Nothing
        Me.dgNotes.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgNotes.SelectionMode = True
        Me.dgNotes.ShowEditingIcon = False
        Me.dgNotes.Size = New System.Drawing.Size(469, 165)
        Me.dgNotes.TabIndex = 89
        Me.dgNotes.ViewSettingsFolderName = "Caliber"
        '
        'colSource
        '
        Me.colSource.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colSource.HeaderText = "Source"
        Me.colSource.Name = "colSource"
        Me.colSource.ReadOnly = True
        '
        'colDate
        '
        Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Format = "g"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle1
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        '
        'colNote
        '
        Me.colNote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNote.HeaderText = "Note"
        Me.colNote.MinimumWidth = 100
        Me.colNote.Name = "colNote"
        Me.colNote.ReadOnly = True
        '
        'colAuthor
        '
        Me.colAuthor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAuthor.HeaderText = "Author"
        Me.colAuthor.Name = "colAuthor"
        Me.colAuthor.ReadOnly = True
        '
        'colCategory
        '
        Me.colCategory.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCategory.HeaderText = "Category"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 3)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(469, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 3)
        Me.BarDockControl2.Manager = Nothing
        Me.BarDockControl2.Size = New System.Drawing.Size(469, 0)
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Nothing
        Me.barDockControlTop.Size = New System.Drawing.Size(469, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Nothing
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 195)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(469, 0)
        Me.barDockControlRight.Manager = Nothing
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 195)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Manager = Nothing
        Me.BarDockControl1.Size = New System.Drawing.Size(469, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Manager = Nothing
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 195)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(469, 0)
        Me.BarDockControl4.Manager = Nothing
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 195)
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.BarDockControl5)
        Me.BarManager1.DockControls.Add(Me.BarDockControl6)
        Me.BarManager1.DockControls.Add(Me.BarDockControl7)
        Me.BarManager1.DockControls.Add(Me.BarDockControl8)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiAddNote, Me.bbiEditNote, Me.bbiDeleteNOte, Me.bbiViewNote, Me.bbiRefresh, Me.bbiFilter, Me.BarButtonItem1, Me.bbiUnitNotes, Me.bbiShowUnitAccountNotes, Me.bbiShowViolationNotes, Me.bbiShowMaintNotes, Me.bbiShowDelNotes, Me.bbiShowARcNOtes, Me.bbiNotesForClosedItems, Me.bbiPrint})
        Me.BarManager1.MaxItemId = 15
        '
        'Bar1
        '
        Me.Bar1.BarName = "notebar"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAddNote), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEditNote), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDeleteNOte), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiViewNote), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiRefresh), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiFilter), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrint)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "notebar"
        '
        'bbiAddNote
        '
        Me.bbiAddNote.Caption = "Add Note"
        Me.bbiAddNote.Id = 0
        Me.bbiAddNote.ImageOptions.ImageUri.Uri = "AddItem"
        Me.bbiAddNote.Name = "bbiAddNote"
        '
        'bbiEditNote
        '
        Me.bbiEditNote.Caption = "Edit Note"
        Me.bbiEditNote.Id = 1
        Me.bbiEditNote.ImageOptions.ImageUri.Uri = "Edit"
        Me.bbiEditNote.Name = "bbiEditNote"
        '
        'bbiDeleteNOte
        '
        Me.bbiDeleteNOte.Caption = "Delete Note"
        Me.bbiDeleteNOte.Id = 2
        Me.bbiDeleteNOte.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDeleteNOte.Name = "bbiDeleteNOte"
        '
        'bbiViewNote
        '
        Me.bbiViewNote.Caption = "View Note"
        Me.bbiViewNote.Id = 3
        Me.bbiViewNote.ImageOptions.ImageUri.Uri = "Preview"
        Me.bbiViewNote.Name = "bbiViewNote"
        '
        'bbiRefresh
        '
        Me.bbiRefresh.Caption = "Refresh"
        Me.bbiRefresh.Id = 4
        Me.bbiRefresh.ImageOptions.ImageUri.Uri = "Refresh"
        Me.bbiRefresh.Name = "bbiRefresh"
        '
        'bbiFilter
        '
        Me.bbiFilter.Caption = "Filters"
        Me.bbiFilter.Id = 5
        Me.bbiFilter.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiUnitNotes), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiShowUnitAccountNotes), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiShowViolationNotes), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiShowMaintNotes), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiShowDelNotes), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiShowARcNOtes), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNotesForClosedItems)})
        Me.bbiFilter.Name = "bbiFilter"
        '
        'bbiUnitNotes
        '
        Me.bbiUnitNotes.Caption = "Show Unit Notes"
        Me.bbiUnitNotes.Id = 7
        Me.bbiUnitNotes.Name = "bbiUnitNotes"
        '
        'bbiShowUnitAccountNotes
        '
        Me.bbiShowUnitAccountNotes.Caption = "Show Unit Account Notes"
        Me.bbiShowUnitAccountNotes.Id = 8
        Me.bbiShowUnitAccountNotes.Name = "bbiShowUnitAccountNotes"
        '
        'bbiShowViolationNotes
        '
        Me.bbiShowViolationNotes.Caption = "Show Violation Notes"
        Me.bbiShowViolationNotes.Id = 9
        Me.bbiShowViolationNotes.Name = "bbiShowViolationNotes"
        '
        'bbiShowMaintNotes
        '
        Me.bbiShowMaintNotes.Caption = "Show Maintenance Notes"
        Me.bbiShowMaintNotes.Id = 10
        Me.bbiShowMaintNotes.Name = "bbiShowMaintNotes"
        '
        'bbiShowDelNotes
        '
        Me.bbiShowDelNotes.Caption = "Show Delinquency Notes"
        Me.bbiShowDelNotes.Id = 11
        Me.bbiShowDelNotes.Name = "bbiShowDelNotes"
        '
        'bbiShowARcNOtes
        '
        Me.bbiShowARcNOtes.Caption = "Show Architectural Notes"
        Me.bbiShowARcNOtes.Id = 12
        Me.bbiShowARcNOtes.Name = "bbiShowARcNOtes"
        '
        'bbiNotesForClosedItems
        '
        Me.bbiNotesForClosedItems.Caption = "Show Notes for Closed Items"
        Me.bbiNotesForClosedItems.Id = 13
        Me.bbiNotesForClosedItems.Name = "bbiNotesForClosedItems"
        '
        'bbiPrint
        '
        Me.bbiPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiPrint.Caption = "Print"
        Me.bbiPrint.Id = 14
        Me.bbiPrint.ImageOptions.ImageUri.Uri = "Print"
        Me.bbiPrint.Name = "bbiPrint"
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 165)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(469, 30)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl5.Manager = Me.BarManager1
        Me.BarDockControl5.Size = New System.Drawing.Size(469, 0)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 195)
        Me.BarDockControl6.Manager = Me.BarManager1
        Me.BarDockControl6.Size = New System.Drawing.Size(469, 0)
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl7.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl7.Manager = Me.BarManager1
        Me.BarDockControl7.Size = New System.Drawing.Size(0, 195)
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl8.Location = New System.Drawing.Point(469, 0)
        Me.BarDockControl8.Manager = Me.BarManager1
        Me.BarDockControl8.Size = New System.Drawing.Size(0, 195)
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 6
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarDockControl9
        '
        Me.BarDockControl9.CausesValidation = False
        Me.BarDockControl9.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl9.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl9.Manager = Nothing
        Me.BarDockControl9.Size = New System.Drawing.Size(469, 0)
        '
        'BarDockControl10
        '
        Me.BarDockControl10.CausesValidation = False
        Me.BarDockControl10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl10.Location = New System.Drawing.Point(0, 3)
        Me.BarDockControl10.Manager = Nothing
        Me.BarDockControl10.Size = New System.Drawing.Size(469, 29)
        '
        'BarDockControl11
        '
        Me.BarDockControl11.CausesValidation = False
        Me.BarDockControl11.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl11.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl11.Manager = Nothing
        Me.BarDockControl11.Size = New System.Drawing.Size(0, 195)
        '
        'BarDockControl12
        '
        Me.BarDockControl12.CausesValidation = False
        Me.BarDockControl12.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl12.Location = New System.Drawing.Point(469, 0)
        Me.BarDockControl12.Manager = Nothing
        Me.BarDockControl12.Size = New System.Drawing.Size(0, 195)
        '
        'frmAccountNotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.dgNotes)
        Me.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me.BarDockControl11)
        Me.Controls.Add(Me.BarDockControl12)
        Me.Controls.Add(Me.BarDockControl9)
        Me.Controls.Add(Me.BarDockControl7)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Controls.Add(Me.BarDockControl6)
        Me.Controls.Add(Me.BarDockControl5)
        Me.Name = "frmAccountNotes"
        Me.Size = New System.Drawing.Size(469, 195)
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgNotes As ControlsLib.DJDataGridView
    Friend WithEvents colSource As DataGridViewTextBoxColumn
    Friend WithEvents colDate As DataGridViewTextBoxColumn
    Friend WithEvents colNote As DataGridViewTextBoxColumn
    Friend WithEvents colAuthor As DataGridViewTextBoxColumn
    Friend WithEvents colCategory As DataGridViewTextBoxColumn
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiAddNote As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEditNote As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDeleteNOte As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiViewNote As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiFilter As DevExpress.XtraBars.BarSubItem
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarDockControl5 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl6 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl7 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl8 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents bbiUnitNotes As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents bbiShowUnitAccountNotes As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents bbiShowViolationNotes As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents bbiShowMaintNotes As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents bbiShowDelNotes As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents bbiShowARcNOtes As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents bbiNotesForClosedItems As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents bbiPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl10 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl11 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl12 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl9 As DevExpress.XtraBars.BarDockControl
End Class
