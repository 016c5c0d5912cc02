<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOwnerAccounts
    Inherits DevExpress.XtraEditors.XtraUserControl

    'This form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOwnerAccounts))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgAccounts = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLottNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPrimary = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAltStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiView = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.bbiAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEDit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiShowHide = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiOwnerContactReport = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiNewOwnerWiz = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSendLetter = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEscrowDoc = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        CType(Me.dgAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgAccounts
        '
        Me.dgAccounts.AllowGridPopupMenu = True
        Me.dgAccounts.AllowUserToAddRows = False
        Me.dgAccounts.AllowUserToDeleteRows = False
        Me.dgAccounts.AllowUserToEditRows = False
        Me.dgAccounts.AllowUserToOrderColumns = False
        Me.dgAccounts.AllowUserToResizeColumns = False
        Me.dgAccounts.AllowUserToResizeRows = False
        Me.dgAccounts.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgAccounts.AutoSelectFirstRow = True
        Me.dgAccounts.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgAccounts.BackGroundColor = System.Drawing.Color.Empty
        Me.dgAccounts.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgAccounts.Cells = Nothing
        Me.dgAccounts.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgAccounts.ColumnHeadersHeightSizeMode = 0
        Me.dgAccounts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.colUnitNumber, Me.colLottNumber, Me.DataGridViewTextBoxColumn2, Me.colPrimary, Me.colAltStatus, Me.colFill})
        Me.dgAccounts.CurrentCell = Nothing
        Me.dgAccounts.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgAccounts.CustomDraw = False
        Me.dgAccounts.CustomSort = False
        Me.dgAccounts.DisableColumnChanging = False
        Me.dgAccounts.DisableReorder = False
        Me.dgAccounts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAccounts.ExtraViewSettingsString = ""
        Me.dgAccounts.Location = New System.Drawing.Point(0, 0)
        Me.dgAccounts.MultiSelect = False
        Me.dgAccounts.Name = "dgAccounts"
        Me.dgAccounts.ReadOnly = True
        Me.dgAccounts.RowHeadersVisible = False
        Me.dgAccounts.RowHeadersWidthSizeMode = 0
        Me.dgAccounts.Rows = CType(resources.GetObject("dgAccounts.Rows"), System.Collections.ArrayList)
        Me.dgAccounts.RowsDefaultCellStyle = Nothing
        Me.dgAccounts.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgAccounts.SelectionMode = True
        Me.dgAccounts.ShowEditingIcon = False
        Me.dgAccounts.Size = New System.Drawing.Size(506, 291)
        Me.dgAccounts.TabIndex = 53
        Me.dgAccounts.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Account #"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'colUnitNumber
        '
        Me.colUnitNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colUnitNumber.DefaultCellStyle = DataGridViewCellStyle2
        Me.colUnitNumber.HeaderText = "Unit #"
        Me.colUnitNumber.Name = "colUnitNumber"
        Me.colUnitNumber.ReadOnly = True
        '
        'colLottNumber
        '
        Me.colLottNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colLottNumber.HeaderText = "Lot #"
        Me.colLottNumber.Name = "colLottNumber"
        Me.colLottNumber.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Dates"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'colPrimary
        '
        Me.colPrimary.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPrimary.HeaderText = "Primary Owner"
        Me.colPrimary.Name = "colPrimary"
        Me.colPrimary.ReadOnly = True
        '
        'colAltStatus
        '
        Me.colAltStatus.HeaderText = "Alt Status"
        Me.colAltStatus.Name = "colAltStatus"
        Me.colAltStatus.ReadOnly = True
        Me.colAltStatus.Width = 81
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 291)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(506, 32)
        Me.Panel1.TabIndex = 54
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(506, 32)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiView, Me.BarCheckItem1, Me.bbiAdd, Me.bbiEDit, Me.bbiDelete, Me.bbiShowHide, Me.bbiOwnerContactReport, Me.bbiNewOwnerWiz, Me.bbiEmail, Me.bbiSendLetter, Me.bbiEscrowDoc})
        Me.BarManager1.MaxItemId = 11
        '
        'Bar1
        '
        Me.Bar1.BarName = "toolbar"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiView), New DevExpress.XtraBars.LinkPersistInfo(Me.BarCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAdd, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEDit), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiShowHide, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiOwnerContactReport), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNewOwnerWiz), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEmail), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSendLetter), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEscrowDoc)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "toolbar"
        '
        'bbiView
        '
        Me.bbiView.Caption = "View Owner Account Details"
        Me.bbiView.Id = 0
        Me.bbiView.ImageOptions.ImageUri.Uri = "Preview"
        Me.bbiView.Name = "bbiView"
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.Id = 1
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'bbiAdd
        '
        Me.bbiAdd.Caption = "Add New Owner Account"
        Me.bbiAdd.Id = 2
        Me.bbiAdd.ImageOptions.ImageUri.Uri = "AddItem"
        Me.bbiAdd.Name = "bbiAdd"
        '
        'bbiEDit
        '
        Me.bbiEDit.Caption = "Edit Owner Account"
        Me.bbiEDit.Id = 3
        Me.bbiEDit.ImageOptions.ImageUri.Uri = "Edit"
        Me.bbiEDit.Name = "bbiEDit"
        '
        'bbiDelete
        '
        Me.bbiDelete.Caption = "Delete Owner Account"
        Me.bbiDelete.Id = 4
        Me.bbiDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDelete.Name = "bbiDelete"
        '
        'bbiShowHide
        '
        Me.bbiShowHide.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bbiShowHide.Caption = "Show Prior Owner Accounts"
        Me.bbiShowHide.Id = 5
        Me.bbiShowHide.ImageOptions.Image = CType(resources.GetObject("bbiShowHide.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiShowHide.ImageOptions.LargeImage = CType(resources.GetObject("bbiShowHide.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiShowHide.Name = "bbiShowHide"
        '
        'bbiOwnerContactReport
        '
        Me.bbiOwnerContactReport.Caption = "Owner Contact Report"
        Me.bbiOwnerContactReport.Id = 6
        Me.bbiOwnerContactReport.ImageOptions.ImageUri.Uri = "SendBehindText"
        Me.bbiOwnerContactReport.Name = "bbiOwnerContactReport"
        '
        'bbiNewOwnerWiz
        '
        Me.bbiNewOwnerWiz.Caption = "Change of Owner Wizard"
        Me.bbiNewOwnerWiz.Id = 7
        Me.bbiNewOwnerWiz.ImageOptions.Image = CType(resources.GetObject("bbiNewOwnerWiz.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiNewOwnerWiz.ImageOptions.LargeImage = CType(resources.GetObject("bbiNewOwnerWiz.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiNewOwnerWiz.Name = "bbiNewOwnerWiz"
        '
        'bbiEmail
        '
        Me.bbiEmail.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiEmail.Caption = "Send Email"
        Me.bbiEmail.Id = 8
        Me.bbiEmail.ImageOptions.Image = CType(resources.GetObject("bbiEmail.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiEmail.ImageOptions.ImageUri.Uri = "NewEmail"
        Me.bbiEmail.ImageOptions.LargeImage = CType(resources.GetObject("bbiEmail.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiEmail.Name = "bbiEmail"
        '
        'bbiSendLetter
        '
        Me.bbiSendLetter.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiSendLetter.Caption = "Send Letter"
        Me.bbiSendLetter.Id = 9
        Me.bbiSendLetter.ImageOptions.Image = CType(resources.GetObject("bbiSendLetter.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiSendLetter.ImageOptions.LargeImage = CType(resources.GetObject("bbiSendLetter.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiSendLetter.Name = "bbiSendLetter"
        '
        'bbiEscrowDoc
        '
        Me.bbiEscrowDoc.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiEscrowDoc.Caption = "Status Letter"
        Me.bbiEscrowDoc.Id = 10
        Me.bbiEscrowDoc.ImageOptions.Image = CType(resources.GetObject("bbiEscrowDoc.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiEscrowDoc.ImageOptions.LargeImage = CType(resources.GetObject("bbiEscrowDoc.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiEscrowDoc.Name = "bbiEscrowDoc"
        Me.bbiEscrowDoc.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(506, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 323)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(506, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 323)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(506, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 323)
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'frmOwnerAccounts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.dgAccounts)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmOwnerAccounts"
        Me.Size = New System.Drawing.Size(506, 323)
        CType(Me.dgAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgAccounts As ControlsLib.DJDataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents colUnitNumber As DataGridViewTextBoxColumn
    Friend WithEvents colLotNumber As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents colPrimary As DataGridViewTextBoxColumn
    Friend WithEvents colAltStatus As DataGridViewTextBoxColumn
    Friend WithEvents colFill As DataGridViewTextBoxColumn
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents bbiAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEDit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiShowHide As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiOwnerContactReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiNewOwnerWiz As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSendLetter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEscrowDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents colLottNumber As DataGridViewTextBoxColumn
End Class
