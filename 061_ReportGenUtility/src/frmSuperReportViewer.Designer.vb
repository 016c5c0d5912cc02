<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSuperReportViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSuperReportViewer))
        Me.btnExporttoExcel = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSendLetter = New ControlsLib.DJButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExportToPDF = New ControlsLib.DJButton()
        Me.pvReports = New DevExpress.XtraTab.XtraTabControl()
        Me.btnExportToWeb = New ControlsLib.DJButton()
        Me.btnEmail = New ControlsLib.DJButton()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiPRint = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPrintPreview = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPrintSetup = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPrintAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiOptions = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.btnExporttoExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSendLetter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExportToPDF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pvReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExportToWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExporttoExcel
        '
        Me.btnExporttoExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExporttoExcel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExporttoExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExporttoExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExporttoExcel.ImageKey = ""
        Me.btnExporttoExcel.ImageOptions.Image = CType(resources.GetObject("btnExporttoExcel.ImageOptions.Image"), System.Drawing.Image)
        Me.btnExporttoExcel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnExporttoExcel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnExporttoExcel.Location = New System.Drawing.Point(568, 8)
        Me.btnExporttoExcel.Name = "btnExporttoExcel"
        Me.btnExporttoExcel.Size = New System.Drawing.Size(122, 25)
        Me.btnExporttoExcel.TabIndex = 2
        Me.btnExporttoExcel.Text = " Export To Excel"
        Me.btnExporttoExcel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExporttoExcel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExporttoExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnExporttoExcel.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(696, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(73, 25)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = " Close"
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
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        Me.ImageList1.Images.SetKeyName(10, "Web.png")
        Me.ImageList1.Images.SetKeyName(11, "biiger.png")
        '
        'btnSendLetter
        '
        Me.btnSendLetter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSendLetter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendLetter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSendLetter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendLetter.ImageKey = ""
        Me.btnSendLetter.ImageOptions.Image = CType(resources.GetObject("btnSendLetter.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSendLetter.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSendLetter.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSendLetter.Location = New System.Drawing.Point(10, 8)
        Me.btnSendLetter.Name = "btnSendLetter"
        Me.btnSendLetter.Size = New System.Drawing.Size(103, 25)
        Me.btnSendLetter.TabIndex = 4
        Me.btnSendLetter.Text = " Send Letter"
        Me.btnSendLetter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendLetter.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendLetter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSendLetter.UseVisualStyleBackColor = False
        Me.btnSendLetter.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(43, 55)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 100)
        Me.Panel1.TabIndex = 6
        '
        'btnExportToPDF
        '
        Me.btnExportToPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportToPDF.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportToPDF.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToPDF.ImageKey = ""
        Me.btnExportToPDF.ImageOptions.Image = CType(resources.GetObject("btnExportToPDF.ImageOptions.Image"), System.Drawing.Image)
        Me.btnExportToPDF.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnExportToPDF.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnExportToPDF.Location = New System.Drawing.Point(440, 8)
        Me.btnExportToPDF.Name = "btnExportToPDF"
        Me.btnExportToPDF.Size = New System.Drawing.Size(122, 25)
        Me.btnExportToPDF.TabIndex = 6
        Me.btnExportToPDF.Text = " Export To PDF"
        Me.btnExportToPDF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToPDF.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnExportToPDF.UseVisualStyleBackColor = False
        '
        'pvReports
        '
        Me.pvReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pvReports.HeaderButtons = CType((((DevExpress.XtraTab.TabButtons.Prev Or DevExpress.XtraTab.TabButtons.[Next]) _
            Or DevExpress.XtraTab.TabButtons.Close) _
            Or DevExpress.XtraTab.TabButtons.[Default]), DevExpress.XtraTab.TabButtons)
        Me.pvReports.HeaderButtonsShowMode = DevExpress.XtraTab.TabButtonShowMode.Always
        Me.pvReports.Location = New System.Drawing.Point(0, 24)
        Me.pvReports.Name = "pvReports"
        Me.pvReports.Size = New System.Drawing.Size(779, 539)
        Me.pvReports.TabIndex = 8
        '
        'btnExportToWeb
        '
        Me.btnExportToWeb.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportToWeb.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToWeb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportToWeb.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToWeb.ImageKey = ""
        Me.btnExportToWeb.ImageOptions.ImageIndex = 10
        Me.btnExportToWeb.ImageOptions.ImageList = Me.ImageList1
        Me.btnExportToWeb.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnExportToWeb.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnExportToWeb.Location = New System.Drawing.Point(312, 8)
        Me.btnExportToWeb.Name = "btnExportToWeb"
        Me.btnExportToWeb.Size = New System.Drawing.Size(122, 25)
        Me.btnExportToWeb.TabIndex = 9
        Me.btnExportToWeb.Text = " Export To Portal"
        Me.btnExportToWeb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToWeb.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToWeb.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnExportToWeb.UseVisualStyleBackColor = False
        '
        'btnEmail
        '
        Me.btnEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEmail.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEmail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.ImageKey = ""
        Me.btnEmail.ImageOptions.Image = CType(resources.GetObject("btnEmail.ImageOptions.Image"), System.Drawing.Image)
        Me.btnEmail.ImageOptions.ImageIndex = 11
        Me.btnEmail.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnEmail.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnEmail.Location = New System.Drawing.Point(184, 8)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(122, 25)
        Me.btnEmail.TabIndex = 10
        Me.btnEmail.Text = "Attach to Email"
        Me.btnEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEmail.UseVisualStyleBackColor = False
        '
        'BarManager1
        '
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiPRint, Me.bbiPrintPreview, Me.bbiPrintSetup, Me.bbiPrintAll, Me.bbiOptions})
        Me.BarManager1.MaxItemId = 5
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 2"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPRint), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrintPreview), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrintSetup), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrintAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiOptions)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Custom 2"
        '
        'bbiPRint
        '
        Me.bbiPRint.AccessibleName = "tsbPrint"
        Me.bbiPRint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiPRint.Caption = "Print"
        Me.bbiPRint.Hint = "Print"
        Me.bbiPRint.Id = 0
        Me.bbiPRint.ImageOptions.Image = CType(resources.GetObject("bbiPRint.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiPRint.ImageOptions.LargeImage = CType(resources.GetObject("bbiPRint.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiPRint.Name = "bbiPRint"
        Me.bbiPRint.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiPrintPreview
        '
        Me.bbiPrintPreview.AccessibleName = "tsbPrintPreview"
        Me.bbiPrintPreview.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiPrintPreview.Caption = "Print Preview"
        Me.bbiPrintPreview.Hint = "Print Preview"
        Me.bbiPrintPreview.Id = 1
        Me.bbiPrintPreview.ImageOptions.Image = CType(resources.GetObject("bbiPrintPreview.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiPrintPreview.ImageOptions.LargeImage = CType(resources.GetObject("bbiPrintPreview.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiPrintPreview.Name = "bbiPrintPreview"
        Me.bbiPrintPreview.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiPrintSetup
        '
        Me.bbiPrintSetup.AccessibleName = "tsbPrintSetup"
        Me.bbiPrintSetup.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiPrintSetup.Caption = "Print Setup"
        Me.bbiPrintSetup.Hint = "Print Setup"
        Me.bbiPrintSetup.Id = 2
        Me.bbiPrintSetup.ImageOptions.Image = CType(resources.GetObject("bbiPrintSetup.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiPrintSetup.ImageOptions.LargeImage = CType(resources.GetObject("bbiPrintSetup.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiPrintSetup.Name = "bbiPrintSetup"
        Me.bbiPrintSetup.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiPrintAll
        '
        Me.bbiPrintAll.AccessibleName = "tsbPrintAll"
        Me.bbiPrintAll.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiPrintAll.Caption = "Print All Open Documents"
        Me.bbiPrintAll.Hint = "Print All Open Documents"
        Me.bbiPrintAll.Id = 3
        Me.bbiPrintAll.ImageOptions.Image = CType(resources.GetObject("bbiPrintAll.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiPrintAll.ImageOptions.LargeImage = CType(resources.GetObject("bbiPrintAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiPrintAll.Name = "bbiPrintAll"
        Me.bbiPrintAll.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiOptions
        '
        Me.bbiOptions.AccessibleName = "ToolStripButton1"
        Me.bbiOptions.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiOptions.Caption = "Settings"
        Me.bbiOptions.Hint = "Settings"
        Me.bbiOptions.Id = 4
        Me.bbiOptions.ImageOptions.Image = CType(resources.GetObject("bbiOptions.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiOptions.ImageOptions.LargeImage = CType(resources.GetObject("bbiOptions.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiOptions.Name = "bbiOptions"
        Me.bbiOptions.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(779, 24)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 602)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(779, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 24)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 578)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(779, 24)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 578)
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnEmail)
        Me.PanelControl1.Controls.Add(Me.btnExportToWeb)
        Me.PanelControl1.Controls.Add(Me.btnExportToPDF)
        Me.PanelControl1.Controls.Add(Me.btnSendLetter)
        Me.PanelControl1.Controls.Add(Me.btnClose)
        Me.PanelControl1.Controls.Add(Me.btnExporttoExcel)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 563)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(779, 39)
        Me.PanelControl1.TabIndex = 15
        '
        'frmSuperReportViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(779, 602)
        Me.Controls.Add(Me.pvReports)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.Icon = CType(resources.GetObject("frmSuperReportViewer.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmSuperReportViewer"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Report Viewer"
        CType(Me.btnExporttoExcel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSendLetter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExportToPDF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pvReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExportToWeb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExporttoExcel As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnSendLetter As ControlsLib.DJButton
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExportToPDF As ControlsLib.DJButton
    Friend WithEvents pvReports As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents btnExportToWeb As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnEmail As ControlsLib.DJButton
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiPRint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPrintPreview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPrintSetup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPrintAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiOptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
End Class
