<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContacts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmContacts))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colPrimary = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colPrimaryOccupant = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.col3rdParty = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colRenter = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colFamilyMember = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colACH = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbView = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.dgMain.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        Me.dgMain.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.colPrimary, Me.Column2, Me.colPrimaryOccupant, Me.col3rdParty, Me.colRenter, Me.colFamilyMember, Me.colACH, Me.Column4})
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = False
        Me.dgMain.DisableReorder = False
        Me.dgMain.Dock = DockStyle.Fill
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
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
        Me.dgMain.Size = New System.Drawing.Size(394, 231)
        Me.dgMain.TabIndex = 3
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "Display Name"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column3.HeaderText = "Own"
        Me.Column3.MinimumWidth = 50
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 50
        '
        'colPrimary
        '
        Me.colPrimary.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.colPrimary.DefaultCellStyle = DataGridViewCellStyle3
        Me.colPrimary.HeaderText = "Prim Own"
        Me.colPrimary.MinimumWidth = 50
        Me.colPrimary.Name = "colPrimary"
        Me.colPrimary.ReadOnly = True
        Me.colPrimary.Width = 50
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column2.HeaderText = "Occ"
        Me.Column2.MinimumWidth = 50
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 50
        '
        'colPrimaryOccupant
        '
        Me.colPrimaryOccupant.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.colPrimaryOccupant.DefaultCellStyle = DataGridViewCellStyle5
        Me.colPrimaryOccupant.HeaderText = "Prim Occ"
        Me.colPrimaryOccupant.MinimumWidth = 50
        Me.colPrimaryOccupant.Name = "colPrimaryOccupant"
        Me.colPrimaryOccupant.ReadOnly = True
        Me.colPrimaryOccupant.Width = 50
        '
        'col3rdParty
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.col3rdParty.DefaultCellStyle = DataGridViewCellStyle6
        Me.col3rdParty.HeaderText = "3rd Party"
        Me.col3rdParty.MinimumWidth = 50
        Me.col3rdParty.Name = "col3rdParty"
        Me.col3rdParty.ReadOnly = True
        Me.col3rdParty.Width = 77
        '
        'colRenter
        '
        Me.colRenter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.colRenter.DefaultCellStyle = DataGridViewCellStyle7
        Me.colRenter.HeaderText = "Rent"
        Me.colRenter.MinimumWidth = 50
        Me.colRenter.Name = "colRenter"
        Me.colRenter.ReadOnly = True
        Me.colRenter.Width = 50
        '
        'colFamilyMember
        '
        Me.colFamilyMember.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.colFamilyMember.DefaultCellStyle = DataGridViewCellStyle8
        Me.colFamilyMember.HeaderText = "Fam Mbr"
        Me.colFamilyMember.MinimumWidth = 65
        Me.colFamilyMember.Name = "colFamilyMember"
        Me.colFamilyMember.ReadOnly = True
        Me.colFamilyMember.Width = 65
        '
        'colACH
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.colACH.DefaultCellStyle = DataGridViewCellStyle9
        Me.colACH.HeaderText = "ACH"
        Me.colACH.Name = "colACH"
        Me.colACH.ReadOnly = True
        Me.colACH.Width = 54
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column4.HeaderText = ""
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbView, Me.tsbNew, Me.tsbEdit, Me.tsbDelete, Me.tsbEmail, Me.tsbPrint})
        Me.BarManager1.MaxItemId = 6
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbView), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEmail), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbView
        '
        Me.tsbView.Caption = "View Contact"
        Me.tsbView.Enabled = False
        Me.tsbView.Glyph = CType(resources.GetObject("tsbView.Glyph"), System.Drawing.Image)
        Me.tsbView.Id = 0
        Me.tsbView.ImageUri.Uri = "Preview"
        Me.tsbView.LargeGlyph = CType(resources.GetObject("tsbView.LargeGlyph"), System.Drawing.Image)
        Me.tsbView.Name = "tsbView"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "Add New Contact"
        Me.tsbNew.Glyph = CType(resources.GetObject("tsbNew.Glyph"), System.Drawing.Image)
        Me.tsbNew.Id = 1
        Me.tsbNew.ImageUri.Uri = "AddItem"
        Me.tsbNew.LargeGlyph = CType(resources.GetObject("tsbNew.LargeGlyph"), System.Drawing.Image)
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Contact"
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Glyph = CType(resources.GetObject("tsbEdit.Glyph"), System.Drawing.Image)
        Me.tsbEdit.Id = 2
        Me.tsbEdit.ImageUri.Uri = "Edit"
        Me.tsbEdit.LargeGlyph = CType(resources.GetObject("tsbEdit.LargeGlyph"), System.Drawing.Image)
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Contact"
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Glyph = CType(resources.GetObject("tsbDelete.Glyph"), System.Drawing.Image)
        Me.tsbDelete.Id = 3
        Me.tsbDelete.ImageUri.Uri = "Delete"
        Me.tsbDelete.LargeGlyph = CType(resources.GetObject("tsbDelete.LargeGlyph"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbEmail
        '
        Me.tsbEmail.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbEmail.Caption = "Send Email"
        Me.tsbEmail.Glyph = CType(resources.GetObject("tsbEmail.Glyph"), System.Drawing.Image)
        Me.tsbEmail.Id = 4
        Me.tsbEmail.ImageUri.Uri = "NewEmail"
        Me.tsbEmail.LargeGlyph = CType(resources.GetObject("tsbEmail.LargeGlyph"), System.Drawing.Image)
        Me.tsbEmail.Name = "tsbEmail"
        '
        'tsbPrint
        '
        Me.tsbPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrint.Caption = "Print"
        Me.tsbPrint.Glyph = CType(resources.GetObject("tsbPrint.Glyph"), System.Drawing.Image)
        Me.tsbPrint.Id = 5
        Me.tsbPrint.ImageUri.Uri = "Print"
        Me.tsbPrint.LargeGlyph = CType(resources.GetObject("tsbPrint.LargeGlyph"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(394, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 231)
        Me.barDockControlBottom.Size = New System.Drawing.Size(394, 31)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 231)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(394, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 231)
        '
        'frmContacts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmContacts"
        Me.Size = New System.Drawing.Size(394, 262)
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colPrimary As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colPrimaryOccupant As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents col3rdParty As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colRenter As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colFamilyMember As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colACH As DataGridViewCheckBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
End Class
