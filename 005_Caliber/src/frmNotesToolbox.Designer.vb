<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotesToolbox
    Inherits Common_Objects.ToolboxBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotesToolbox))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgNotes = New ControlsLib.DJDataGridView()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuthor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsNotes = New ControlsLib.DJToolStrip()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl10 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl14 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl18 = New DevExpress.XtraBars.BarDockControl()
        Me.tsbNewNote = New System.Windows.Forms.ToolStripButton()
        Me.tsbEditNote = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteNote = New System.Windows.Forms.ToolStripButton()
        Me.tsbViewNote = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.lblProgress = New ControlsLib.DJProgressLabel()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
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
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsNotes.SuspendLayout()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.dgNotes.AutoSizeColumnsMode = Nothing
        Me.dgNotes.BackGroundColor = System.Drawing.Color.Empty
        Me.dgNotes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgNotes.Cells = Nothing
        Me.dgNotes.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgNotes.ColumnHeadersHeightSizeMode = CType(0, ControlsLib.DJDataGridView.ColumnHeadersHeightSizeModeOption)
        Me.dgNotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colNote, Me.colAuthor, Me.colCategory})
        Me.dgNotes.CurrentCell = Nothing
        Me.dgNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgNotes.CustomDraw = False
        Me.dgNotes.CustomSort = False
        Me.dgNotes.DisableColumnChanging = False
        Me.dgNotes.DisableReorder = False
        Me.dgNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgNotes.Location = New System.Drawing.Point(0, 0)
        Me.dgNotes.MultiSelect = False
        Me.dgNotes.Name = "dgNotes"
        Me.dgNotes.ReadOnly = False
        Me.dgNotes.RowHeadersVisible = False
        Me.dgNotes.RowHeadersWidthSizeMode = CType(0, ControlsLib.DJDataGridView.RowHeadersWidthSizeModeOption)
        Me.dgNotes.Rows = CType(resources.GetObject("dgNotes.Rows"), System.Collections.ArrayList)
        Me.dgNotes.RowsDefaultCellStyle = Nothing
        Me.dgNotes.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgNotes.SelectionMode = True
        Me.dgNotes.ShowEditingIcon = False
        Me.dgNotes.Size = New System.Drawing.Size(408, 193)
        Me.dgNotes.TabIndex = 87
        '
        'colDate
        '
        Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle2
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        '
        'colNote
        '
        Me.colNote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNote.HeaderText = "Note"
        Me.colNote.MinimumWidth = 60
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
        'tsNotes
        '
        Me.tsNotes.Controls.Add(Me.barDockControlBottom)
        Me.tsNotes.Controls.Add(Me.BarDockControl2)
        Me.tsNotes.Controls.Add(Me.BarDockControl6)
        Me.tsNotes.Controls.Add(Me.BarDockControl10)
        Me.tsNotes.Controls.Add(Me.BarDockControl14)
        Me.tsNotes.Controls.Add(Me.BarDockControl18)
        Me.tsNotes.Controls.Add(Me.BarDockControl22)
        Me.tsNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.tsNotes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsNotes.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsNotes.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.tsNotes.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.tsNotes.Items.Add(Me.tsbNewNote)
        Me.tsNotes.Items.Add(Me.tsbEditNote)
        Me.tsNotes.Items.Add(Me.tsbDeleteNote)
        Me.tsNotes.Items.Add(Me.tsbViewNote)
        Me.tsNotes.Items.Add(Me.tsbPrint)
        Me.tsNotes.Location = New System.Drawing.Point(0, 193)
        Me.tsNotes.MinimumSize = New System.Drawing.Size(0, 32)
        Me.tsNotes.Name = "tsNotes"
        Me.tsNotes.Size = New System.Drawing.Size(408, 32)
        Me.tsNotes.TabIndex = 88
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
        Me.barDockControlBottom.Size = New System.Drawing.Size(408, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl2.Size = New System.Drawing.Size(408, 0)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl6.Size = New System.Drawing.Size(408, 0)
        '
        'BarDockControl10
        '
        Me.BarDockControl10.CausesValidation = False
        Me.BarDockControl10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl10.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl10.Size = New System.Drawing.Size(408, 0)
        '
        'BarDockControl14
        '
        Me.BarDockControl14.CausesValidation = False
        Me.BarDockControl14.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl14.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl14.Size = New System.Drawing.Size(408, 0)
        '
        'BarDockControl18
        '
        Me.BarDockControl18.CausesValidation = False
        Me.BarDockControl18.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl18.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl18.Size = New System.Drawing.Size(408, 0)
        '
        'tsbNewNote
        '
        Me.tsbNewNote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNewNote.Image = CType(resources.GetObject("tsbNewNote.Image"), System.Drawing.Image)
        Me.tsbNewNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNewNote.Name = "tsbNewNote"
        Me.tsbNewNote.Size = New System.Drawing.Size(23, 22)
        Me.tsbNewNote.Text = "New Note"
        '
        'tsbEditNote
        '
        Me.tsbEditNote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEditNote.Image = CType(resources.GetObject("tsbEditNote.Image"), System.Drawing.Image)
        Me.tsbEditNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditNote.Name = "tsbEditNote"
        Me.tsbEditNote.Size = New System.Drawing.Size(23, 22)
        Me.tsbEditNote.Text = "Edit Note"
        '
        'tsbDeleteNote
        '
        Me.tsbDeleteNote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteNote.Image = CType(resources.GetObject("tsbDeleteNote.Image"), System.Drawing.Image)
        Me.tsbDeleteNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteNote.Name = "tsbDeleteNote"
        Me.tsbDeleteNote.Size = New System.Drawing.Size(23, 22)
        Me.tsbDeleteNote.Text = "Delete Note"
        '
        'tsbViewNote
        '
        Me.tsbViewNote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbViewNote.Image = CType(resources.GetObject("tsbViewNote.Image"), System.Drawing.Image)
        Me.tsbViewNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbViewNote.Name = "tsbViewNote"
        Me.tsbViewNote.Size = New System.Drawing.Size(23, 22)
        Me.tsbViewNote.Text = "View Note"
        '
        'tsbPrint
        '
        Me.tsbPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrint.Text = "Print"
        '
        'lblProgress
        '
        Me.lblProgress.Appearance.BackColor = System.Drawing.Color.White
        Me.lblProgress.Appearance.Options.UseBackColor = True
        Me.lblProgress.Location = New System.Drawing.Point(116, 91)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(177, 42)
        Me.lblProgress.TabIndex = 89
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProgress.Visible = False
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(408, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 225)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(408, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Size = New System.Drawing.Size(408, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(408, 0)
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl5.Size = New System.Drawing.Size(408, 0)
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl7.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl7.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl8.Location = New System.Drawing.Point(408, 0)
        Me.BarDockControl8.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl9
        '
        Me.BarDockControl9.CausesValidation = False
        Me.BarDockControl9.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl9.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl9.Size = New System.Drawing.Size(408, 0)
        '
        'BarDockControl11
        '
        Me.BarDockControl11.CausesValidation = False
        Me.BarDockControl11.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl11.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl11.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl12
        '
        Me.BarDockControl12.CausesValidation = False
        Me.BarDockControl12.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl12.Location = New System.Drawing.Point(408, 0)
        Me.BarDockControl12.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl13
        '
        Me.BarDockControl13.CausesValidation = False
        Me.BarDockControl13.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl13.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl13.Size = New System.Drawing.Size(408, 0)
        '
        'BarDockControl15
        '
        Me.BarDockControl15.CausesValidation = False
        Me.BarDockControl15.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl15.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl15.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl16
        '
        Me.BarDockControl16.CausesValidation = False
        Me.BarDockControl16.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl16.Location = New System.Drawing.Point(408, 0)
        Me.BarDockControl16.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl17
        '
        Me.BarDockControl17.CausesValidation = False
        Me.BarDockControl17.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl17.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl17.Size = New System.Drawing.Size(408, 0)
        '
        'BarDockControl19
        '
        Me.BarDockControl19.CausesValidation = False
        Me.BarDockControl19.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl19.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl19.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl20
        '
        Me.BarDockControl20.CausesValidation = False
        Me.BarDockControl20.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl20.Location = New System.Drawing.Point(408, 0)
        Me.BarDockControl20.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl21
        '
        Me.BarDockControl21.CausesValidation = False
        Me.BarDockControl21.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl21.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl21.Size = New System.Drawing.Size(408, 0)
        '
        'BarDockControl22
        '
        Me.BarDockControl22.CausesValidation = False
        Me.BarDockControl22.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl22.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl22.Size = New System.Drawing.Size(408, 31)
        '
        'BarDockControl23
        '
        Me.BarDockControl23.CausesValidation = False
        Me.BarDockControl23.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl23.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl23.Size = New System.Drawing.Size(0, 225)
        '
        'BarDockControl24
        '
        Me.BarDockControl24.CausesValidation = False
        Me.BarDockControl24.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl24.Location = New System.Drawing.Point(408, 0)
        Me.BarDockControl24.Size = New System.Drawing.Size(0, 225)
        '
        'frmNotesToolbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.dgNotes)
        Me.Controls.Add(Me.tsNotes)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me.BarDockControl7)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Controls.Add(Me.BarDockControl5)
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
        Me.Name = "frmNotesToolbox"
        Me.Size = New System.Drawing.Size(408, 225)
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsNotes.ResumeLayout(False)
        Me.tsNotes.PerformLayout()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgNotes As ControlsLib.DJDataGridView
    Friend WithEvents tsNotes As ControlsLib.DJToolStrip
    Friend WithEvents tsbNewNote As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEditNote As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteNote As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbViewNote As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Private WithEvents lblProgress As ControlsLib.DJProgressLabel
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNote As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuthor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl6 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl5 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl7 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl8 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl10 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl9 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl11 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl12 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl14 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl13 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl15 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl16 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl18 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl17 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl19 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl20 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl22 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl21 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl23 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl24 As DevExpress.XtraBars.BarDockControl
End Class
